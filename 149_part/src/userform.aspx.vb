''' <summary>
''' Page that, when it loads, looks up a wn_form row by the numeric id in the query string, sets
''' UserFormTitle from it and then calls control_ascx.
''' </summary>
Public Class UserForm
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")
    Public UserFormTitle As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim formId As Integer
        ' A non-numeric id, or a count of zero, skips both steps and leaves UserFormTitle as
        ' Nothing.
        If Integer.TryParse(CStr(ubb.query_string("id")), formId) AndAlso ubb.scalar("select count(*) from wn_form where form_id=" & formId) > 0 Then
            ' rows(0) exists here because the count just checked was above zero.
            UserFormTitle = ubb.tables("select form_name from wn_form where form_id=" & formId).rows(0).item("form_name")
            ubb.control_ascx()
        End If
    End Sub
End Class
