Imports System.Data

Partial Public Class user_user_up_password
    Inherits System.Web.UI.Page
    Dim ubb As New functionubb
   Dim user_mima_dt As New DataTable
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The user name comes from the URL-decoded session value and is refreshed on every load,
        ' postbacks included.
        user_uid.Text = Server.UrlDecode(Session("user_name"))

    End Sub


    Protected Sub up_mima_ok_Click(sender As Object, e As EventArgs) Handles up_mima_ok.Click
        If ubb.user_login_boolean = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url & "User_Login.aspx';</script>")
            ' Ending the response stops the handler after the login-redirect script, so logged-out
            ' users never reach the password checks.
            Response.End()
        End If
        ' Checks run in order: empty fields, then mismatched new entries, and only then the
        ' database lookup.
        If user_mima.Text = "" Or user_newmima.Text = "" Or user_newmima2.Text = "" Then
            up_mima_ts.Text = "有必填项未添，请更正后重试"
        ElseIf user_newmima.Text <> user_newmima2.Text Then
            up_mima_ts.Text = "输入的两次密码不一致，请修正后重试"
        ElseIf ubb.scalar("select count(*) from wn_user where user_uid='" & user_uid.Text.Replace("'", "''") & "'and user_mima='" & user_mima.Text.Replace("'", "''") & "'") > 0 Then
            ' Single quotes are doubled to fit the SQL literals; this runs only when some row
            ' matched the user name and current password.
            ubb.sql_execute("update wn_user set user_mima='" & user_newmima2.Text.Replace("'", "''") & "'where user_uid='" & user_uid.Text.Replace("'", "''") & "'")
            up_mima_ts.Text = "密码修改成功，请务必牢记新密码"
        Else
            up_mima_ts.Text = "修改失败，密码不正确"
        End If

    End Sub
End Class
