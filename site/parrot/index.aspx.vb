' Admin login (missing page, pages.md §2): checks wn_admin, opens the admin session and goes to admin.aspx.
Public Class parrot_index
    Inherits System.Web.UI.Page
    Protected WithEvents admin_name As TextBox
    Protected WithEvents admin_mima As TextBox
    Protected WithEvents login_ok As Button
    Protected WithEvents login_ts As Label
    Public ubb As New functionubb
    Protected Sub login_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles login_ok.Click
        Dim conn = ubb.system_conn(), cmd = ubb.system_cmd()
        cmd.Connection = conn
        cmd.CommandText = "select count(*) from wn_admin where admin_name=@name and admin_mima=@mima"
        cmd.Parameters.AddWithValue("@name", admin_name.Text)
        cmd.Parameters.AddWithValue("@mima", admin_mima.Text)
        conn.Open()
        Dim n As Integer = cmd.ExecuteScalar()
        conn.Close()
        If n > 0 Then
            Session("admin_admin") = True
            Session("admin_parrot") = ubb.url()
            Response.Redirect("admin.aspx")
        Else
            login_ts.Text = "用户名或密码错误，请重试"
        End If
    End Sub
End Class
