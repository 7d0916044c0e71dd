Option Explicit On

Partial Class qiye_admin_admin_admin
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Helper instance shared by the click handler and Page_Load for reads, updates and the
    ''' load-time call.
    ''' </summary>
    Public ubb As New functionubb
    Dim admin_sql As String
    Protected Sub up_admin_ok_Click(sender As Object, e As EventArgs) Handles up_admin_ok.Click
        Try
            ' A blank new or confirmation password ends the handler before any database access.
            If Request.Form("up_admin_nmima") = "" Or Request.Form("up_admin_nmima2") = "" Then
                up_admin_ts.Text = "新密码与确认密码不能为空，请修正后重试"
                Exit Sub
            ElseIf Request.Form("up_admin_nmima") <> Request.Form("up_admin_nmima2") Then
                up_admin_ts.Text = "你输入的两次密码不一致，请修正后重试"
                Exit Sub
            End If

            Dim dt As New DataTable
            ' Only the admin_id 1 row is read; if it is missing, Rows(0) throws and the Catch
            ' reports failure.
            dt = ubb.tables("select * from wn_admin where admin_id=1")

            ' The old password and the old name must both match the stored row before an update is
            ' built.
            If Request.Form("up_admin_ymima") = dt.Rows(0)("admin_mima") And Request.Form("up_admin_yname") = dt.Rows(0)("admin_name") Then

                ' A blank new name leaves admin_name unchanged and sets only the password.
                If Request.Form("up_admin_nname") = "" Then
                    admin_sql = "update wn_admin set admin_mima='" & ubb.nbb(Request.Form("up_admin_nmima")) & "' where admin_id=1"
                Else
                    admin_sql = "update wn_admin set admin_mima='" & ubb.nbb(Request.Form("up_admin_nmima")) & "',admin_name='" & ubb.nbb(Request.Form("up_admin_nname")) & "' where admin_id=1"
                End If
                dt.Dispose()
                ubb.sql_execute(admin_sql)
                up_admin_ts.Text = "密码修改成功，请牢记您新的密码"
            Else
                up_admin_ts.Text = "你输入的原密码不正确，请重试"
            End If
        Catch ex As Exception
            up_admin_ts.Text = "密码修改失败，请稍后重试"
        End Try
    End Sub

    ''' <summary>
    ''' On postback, Load runs before the button's click handler.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        '安全代码
        ubb.cms_anquan()
    End Sub
End Class
