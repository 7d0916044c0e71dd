Imports System.Text.RegularExpressions
Imports System.web.mail


Partial Class parrot_user_new_pl_hy
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Every login check, client address, text conversion, query-string read and database write in
    ''' this page goes through this single FunctionUBB instance.
    ''' </summary>
    Dim ubb As New FunctionUBB
    Protected Sub pl_hy_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pl_hy_ok.Click
        Dim hy_nc As String
        Dim pl_hy_nr As String
        ' Logged-in users are shown by their URL-decoded session name, and anonymous ones by a
        ' partly masked address.
        If ubb.User_login_boolean Then
            hy_nc = Server.UrlDecode(Session("user_name"))
        Else
            hy_nc = ubb.truthip
            Dim hy_cut As Integer = hy_nc.LastIndexOfAny(New Char() {"."c, ":"c})
            If hy_cut >= 0 Then hy_nc = hy_nc.Remove(hy_cut, hy_nc.Length - hy_cut)
            hy_nc = hy_nc & ".*"
        End If
        ' Appending "" turns a Nothing result into an empty string, and lower-casing first means
        ' the lower-case link patterns below match regardless of the text's original case.
        pl_hy_nr = (ubb.nbb(pl_hy.Text) & "").ToString.ToLower
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.com", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.net", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.org", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.cn", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.cc", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.info", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.mobi", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.tel", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.hk", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.biz", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.me", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.asia", "外链网址被屏蔽") '外链
        pl_hy_nr = Regex.Replace(pl_hy_nr, "http\:\/\/([\s\S]*?)\.tv", "外链网址被屏蔽") '外链
        ' The reply block carries the display name, the server time and the filtered text, and is
        ' built before the input is checked.
        Dim pl_nr As String = "<br /><table width=""100%"" border=""0"" cellspacing=""20"" cellpadding=""0"">" & _
        "<tr><td class=""string_14""><span class=""string_12_999999"">网友&nbsp;" & hy_nc & "&nbsp;于&nbsp;" & Now() & _
        "&nbsp;回应评论说：</span>" & _
        "<br />" & _
        "<hr color=""#999999"" style=""border: 1px dashed #CCCCCC;"" />" & _
        "" & pl_hy_nr & "" & _
        "</td> </tr></table>"
        ' The empty check uses the raw textbox, not the filtered text.
        If pl_hy.Text = "" Then
            pl_hy_ts.Text = "回应内容不能为空!"
        ElseIf pl_hy_captcha.Text = "" Then
            pl_hy_ts.Text = "请输入验证码!"
        ElseIf pl_hy_captcha.Text <> Session("captcha_int") Then
            pl_hy_ts.Text = "输入的验证码不正确!"
        Else
            ' The captcha is removed once accepted, so it works for only one reply.
            Session.Remove("captcha_int")
            Dim pl_id As Long
            ' A missing or non-numeric pl_id becomes 0.
            If Not Long.TryParse(CStr(ubb.query_string("pl_id")), pl_id) Then
                pl_id = 0
            End If
            ' The reply is appended to the existing comment text, and single quotes are doubled to
            ' keep the SQL literal intact.
            ubb.sql_execute("update wn_new_pl set pl_nr=pl_nr+'" & pl_nr.Replace("'", "''") & "' where pl_id=" & pl_id)
            pl_hy_ts.Text = "回应评论成功!"
        End If
    End Sub
End Class
