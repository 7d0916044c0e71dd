Imports System
Imports System.Web.UI
Partial Public Class web_ascx_Web_RetakePassword
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Shared helper instance; every database lookup, the settings read and the mail send below go
    ''' through it.
    ''' </summary>
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        web_user_select_ok.imageurl = ubb.url & "web_aspx/web_aspx_inages/img-38.GIF"

    End Sub

    Protected Sub web_user_select_ok_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles web_user_select_ok.Click
        ' Uses Or, so all three boxes are checked, and an empty value in any one of them shows the
        ' prompt instead of querying.
        If select_uid.Text = "" Or select_mimada.Text = "" Or select_email.Text = "" Then
            web_user_select_ts.Text = "请提供完整的信息助你找回密码！"
        Else
            ' The user name, hint answer and email must all match one stored row, giving a count
            ' above zero; each value goes through ubb.nbb before being placed inside the quoted
            ' SQL.
            If ubb.scalar("select count(*) from wn_user where user_uid='" & ubb.nbb(select_uid.Text) & "'and user_mimada='" & ubb.nbb(select_mimada.Text) & "' and user_mial='" & ubb.nbb(select_email.Text) & "'") > 0 Then
                ' Only the exact string "True" for parrot_email picks the mail path; any other
                ' value shows the password in a browser alert instead.
                If ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
                    Dim strSbuject As String
                    strSbuject = "来自[" & "http://" & Request.Url.Authority & "]的[" & ubb.nbb(select_uid.Text) & "]密码找回信息，请注意查收！"
                    '定义发送的邮件内容
                    Dim strbody As String
                    strbody = ""
                    strbody += "<DIV>" & "你好，非常感谢您对我们的支持，您在" & [DateAndTime].Now() & "提交了对用户名[" & ubb.nbb(select_uid.Text) & "]的密码找回申请。" & "</DIV>"
                    strbody += "<DIV>" & "================================密码找回结果================================" & "</DIV>"
                    strbody += "<DIV>" & "您在本站[" & "http://" & Request.Url.Authority & "]的登陆用户名：" & ubb.nbb(select_uid.Text) & "</DIV>"
                    ' The password is read by user name alone, from the first returned row.
                    strbody += "<DIV>" & "登陆密码：" & ubb.tables("select user_mima from wn_user where user_uid='" & ubb.nbb(select_uid.Text) & "'").rows(0).item("user_mima") & "</DIV>"
                    ubb.email_form(select_email.Text, strSbuject, strbody)
                    web_user_select_ts.Text = "密码找回成功已将密码发送到指定邮箱！"
                Else
                    ' JavaScriptStringEncode keeps quotes in the name or password from breaking
                    ' the alert literal, and Response.End stops the rest of the page.
                    Response.Write("<script>alert('资料验证成功！会员：" & System.Web.HttpUtility.JavaScriptStringEncode(select_uid.Text) & " 在本站中的登录密码为：" & System.Web.HttpUtility.JavaScriptStringEncode(Convert.ToString(ubb.tables("select user_mima from wn_user where user_uid='" & ubb.nbb(select_uid.Text) & "'").rows(0).item("user_mima"))) & "');history.back();</script>")
                    Response.End()
                End If

            Else
                web_user_select_ts.Text = "对不起，输入的资料与注册时的不一致！"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on postback when the user name box changes, filling in the stored hint before the form
    ''' is submitted.
    ''' </summary>
    Protected Sub select_uid_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles select_uid.TextChanged
        ' Doubling single quotes keeps the typed name inside the SQL string literal.
        If ubb.scalar("select count(*) from wn_user where user_uid='" & select_uid.Text.Replace("'", "''") & "'") > 0 Then
            select_mimats.Text = "密码提示：" & ubb.tables("select user_mimats from wn_user where user_uid='" & select_uid.Text.Replace("'", "''") & "'").rows(0).item("user_mimats")
        Else
            select_mimats.Text = "对不起！您输入用户名有误，请重新输入"
        End If
    End Sub
End Class
