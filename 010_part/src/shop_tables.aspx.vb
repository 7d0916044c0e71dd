' Sets a shop page's meta values: slogan and description come from web_config.xml, while keywords
' are either the titles of the category given by cp_lei plus its child categories, or the
' configured default.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class Shop_Tables
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If ubb.query_string("cp_lei") <> "" Then
                Dim wh As String = ""
                ' CLng rejects non-numeric input by throwing, and the Catch handles it; for
                ' example cp_lei=5 gives "where cp_lei_id=5 or cp_lei_fid=5".
                wh = "where cp_lei_id=" & CLng(ubb.query_string("cp_lei")) & " or cp_lei_fid=" & CLng(ubb.query_string("cp_lei"))
                For i As Object = 0 To ubb.tables("select cp_lei_bt from wn_cp_lei  " & wh).rows.count - 1
                    ' Each title is appended with a trailing comma, so two rows "A" and "B" give
                    ' "A,B,".
                    Keywords += ubb.tables("select cp_lei_bt from wn_cp_lei " & wh).rows(i).item("cp_lei_bt") & ","
                Next
            Else
                Keywords = ubb.xml_tables("web_config.xml", "pz_Keywords")
            End If
            ubb.control_ascx()
        Catch ex As Exception
            ' Any exception, including a bad cp_lei or a failed query, sends the visitor to
            ' Server_Error.aspx.
            Response.Redirect(ubb.url() & "Server_Error.aspx")
        End Try
    End Sub
End Class
