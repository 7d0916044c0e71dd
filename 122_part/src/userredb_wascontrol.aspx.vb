Partial Public Class parrot_admin_userredb_wascontrol
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim sql As String
        ' With no user_id in the query string every row is listed, otherwise only that user's
        ' rows; both queries put the highest log_id first.
        If ubb.query_string("user_id") = "" Then
            sql = "select * from wn_user_redblog order by log_id desc"
        Else
            ' Doubling each single quote keeps the value inside the quoted SQL literal, so O'Brien
            ' becomes O''Brien.
            sql = "select * from wn_user_redblog where log_user_id='" + ubb.query_string("user_id").Replace("'", "''") + "' order by log_id desc"
        End If
        Repeater_table.DataSource = ubb.tables(sql)
        Repeater_table.DataBind()
    End Sub
End Class
