Imports System.Data

Partial Class web_ascx_WebBbsControlD
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Helper instance whose query_string, tables, scalar and sql_execute members carry every
    ''' query-string read and database call in this control.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Kept as the string "True" or "False". Page_Load sets it to "True" when the signed-in user is
    ''' listed as a manager of the category, and bbs_text_ok_Click reads it to allow editing posts
    ''' by other users.
    ''' </summary>
    Public manage As String = "False"
    ''' <summary>
    ''' Category id for this request. It comes from the edited post's bbs_text_lei_uid in edit mode,
    ''' or from bbs_category_id otherwise, and is concatenated into later category queries.
    ''' </summary>
    Dim bbs_lei_idsing As String
    ''' <summary>
    ''' Holds the single row of the post being edited and is filled only when update_text_id is
    ''' present.
    ''' </summary>
    Dim bbs_text_tb As DataTable
    Dim sql_commandtext As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim parsed_id As Long
        ' A non-empty id must parse as a Long, so a value like "12a" redirects. Empty ids pass
        ' this check and are handled by the next test.
        If (ubb.query_string("bbs_category_id") <> "" AndAlso Not Long.TryParse(ubb.query_string("bbs_category_id"), parsed_id)) OrElse (ubb.query_string("update_text_id") <> "" AndAlso Not Long.TryParse(ubb.query_string("update_text_id"), parsed_id)) Then
            Response.Redirect("BBS_Panel.aspx")
        End If
        ' With neither id present the user goes back to the panel. A guest gets a script alert
        ' that sends them to the login page with the current URL encoded as urlfrom, and
        ' Response.End stops the page there.
        If ubb.query_string("bbs_category_id") = "" And ubb.query_string("update_text_id") = "" Then
            Response.Redirect("BBS_Panel.aspx")
        ElseIf ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('请先登录或者注册后再发表主题！');document.location.href='User_Login.aspx?urlfrom=" + Server.UrlEncode(Request.Url.ToString) + "';</script>")
            Response.End()
        Else
            ' When both ids are given, update_text_id wins and the category is taken from the
            ' stored post.
            If ubb.query_string("update_text_id") <> "" Then
                bbs_text_tb = ubb.tables("select bbs_text_lei_uid,bbs_text_title,bbs_text_catgory,bbs_text_nr,bbs_text_color,bbs_text_top from wn_bbs_text where bbs_text_id=" + ubb.query_string("update_text_id"))
                ' Response.Redirect(url) ends the response, so row 0 is only read when the post
                ' exists.
                If bbs_text_tb.Rows.Count = 0 Then Response.Redirect("BBS_Panel.aspx")
                bbs_lei_idsing = bbs_text_tb.Rows(0).Item("bbs_text_lei_uid")
            Else
                bbs_lei_idsing = ubb.query_string("bbs_category_id")
            End If
            Dim catgory_tb As DataTable = ubb.tables("select bbs_lei_catgory from wn_bbs_lei where bbs_lei_id=" + bbs_lei_idsing)
            If catgory_tb.Rows.Count = 0 Then Response.Redirect("BBS_Panel.aspx")
            Dim catgory As String = catgory_tb.rows(0).item("bbs_lei_catgory")
            Dim catgory_split, searchstring As String()
            ' The category's option list is pipe-separated, so "News|Help" adds two dropdown
            ' items. An empty value leaves the dropdown's visibility unchanged.
            If catgory <> "" Then
                catgory_split = catgory.Split("|")
                bbs_text_catgory.Visible = True
                Dim i As Integer
                For i = 0 To catgory_split.Length - 1
                    bbs_text_catgory.Items.Add(catgory_split(i))
                Next
            End If
            If ubb.query_string("update_text_id") <> "" Then
                ' The form is filled from the stored post only on the first load, so edits typed
                ' before a postback are kept.
                If Not IsPostBack Then
                    bbs_text_title.Text = bbs_text_tb.Rows(0).Item("bbs_text_title")
                    bbs_text_nr.Text = bbs_text_tb.Rows(0).Item("bbs_text_nr")
                    bbs_text_color.Text = bbs_text_tb.Rows(0).Item("bbs_text_color")
                    bbs_text_top.Checked = bbs_text_tb.Rows(0).Item("bbs_text_top")
                    bbs_text_catgory.Text = bbs_text_tb.Rows(0).Item("bbs_text_catgory")
                End If
            End If
            ' The manager list is also pipe-separated. A match against the decoded session user
            ' name sets manage for this request.
            searchstring = ubb.tables("select bbs_lei_manage from wn_bbs_lei where bbs_lei_id=" + bbs_lei_idsing).rows(0).item("bbs_lei_manage").split("|")
            If Array.IndexOf(searchstring, Server.UrlDecode(Session("user_name"))) <> -1 Then manage = "True"
        End If
    End Sub
    Protected Sub bbs_text_ok_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles bbs_text_ok.Click
        ' Checks run in order: title and body, then an empty captcha, then a captcha that differs
        ' from the session value. Only the first failure is shown.
        If bbs_text_title.Text = "" Or bbs_text_nr.Text = "" Then
            bbs_text_ts.Text = "标题或正文不能为空，请修正后重试！"
        ElseIf bbs_captcha.Text = "" Then
            bbs_text_ts.Text = "验证码不能为空，请修正后重试！"
        ElseIf bbs_captcha.Text <> Session("captcha_int") Then
            bbs_text_ts.Text = "输入的验证码不正确,请修正后重试"
        Else
            ' The captcha is dropped from the session once it is accepted, so the same code cannot
            ' pass again.
            Session.Remove("captcha_int")
            If ubb.query_string("update_text_id") = "" Then
                Dim cur_time As Object
                Dim bbs_allow As String = "True"
                ' Posting interval check: if this IP has posted in the category before, the
                ' minutes since its newest post there are compared with the category's
                ' bbs_lei_time. When too little time has passed, the user gets an alert and
                ' history.back().
                If ubb.scalar("select count(*) from wn_bbs_text where bbs_text_ip='" & ubb.truthip() & "' and bbs_text_lei_uid=" & ubb.query_string("bbs_category_id")) > 0 Then
                    cur_time = ubb.tables("select top 1 bbs_text_time from wn_bbs_text where bbs_text_ip='" & ubb.truthip() & "' and bbs_text_lei_uid=" & ubb.query_string("bbs_category_id") & " order by bbs_text_id desc").rows(0).item("bbs_text_time")
                    If DateDiff(DateInterval.Minute, cur_time, Now).ToString < ubb.tables("select bbs_lei_time from wn_bbs_lei where bbs_lei_id=" + ubb.query_string("bbs_category_id")).rows(0).item("bbs_lei_time") Then
                        bbs_allow = "False"
                        Response.Write("<script>alert('对不起！发表主题间隔时间不得少于" & ubb.tables("select bbs_lei_time from wn_bbs_lei where bbs_lei_id=" + ubb.query_string("bbs_category_id")).rows(0).item("bbs_lei_time") & "分钟！');history.back();</script>")
                        Response.End()
                    End If
                End If
                If bbs_allow = "True" Then
                    ' The title goes through LoseHtml then nbb, while the body goes through nbb
                    ' only. The category and color have their single quotes doubled.
                    sql_commandtext = "insert into wn_bbs_text(bbs_text_user_uid,bbs_text_lei_uid,bbs_text_title,bbs_text_catgory,bbs_text_color,bbs_text_nr,bbs_text_top,bbs_text_ip)values('" & Server.UrlDecode(Session("user_name")) & "','" & ubb.query_string("bbs_category_id") & "','" & ubb.nbb(ubb.LoseHtml(bbs_text_title.Text)) & "','" & bbs_text_catgory.Text.Replace("'", "''") & "','" & bbs_text_color.Text.Replace("'", "''") & "','" & ubb.nbb(bbs_text_nr.Text) & "','" & bbs_text_top.Checked & "','" & ubb.truthip & "')"
                    ' The point increment is appended after a ▓ separator, so both statements go
                    ' to sql_execute in one call.
                    sql_commandtext += "▓update wn_user set user_jifen=user_jifen+" + ubb.xml_tables("web_config.xml", "pz_jifen_add_bbstext") + " where user_uid='" + Server.UrlDecode(Session("user_name")) + "'"
                    ubb.sql_execute(sql_commandtext)
                    Response.Cookies("jspointout").Value = Server.UrlEncode("恭喜！主题发表成功！个人积分 + " + ubb.xml_tables("web_config.xml", "pz_jifen_add_bbstext"))
                    ' The success message cookie expires five seconds after it is set.
                    Response.Cookies("jspointout").Expires = DateAdd("s", 5, Now)
                    ' The new post is found as this user's row with the highest bbs_text_id.
                    Response.Redirect("BBS_Text.aspx?text_id=" & ubb.tables("select top 1 bbs_text_id from wn_bbs_text where bbs_text_user_uid='" + Server.UrlDecode(Session("user_name")) + "' order by bbs_text_id desc").rows(0).item("bbs_text_id"))
                End If
            Else
                ' Edit path: users who are not managers may only update posts whose
                ' bbs_text_user_uid equals their own decoded session name.
                If manage <> "True" AndAlso ubb.tables("select bbs_text_user_uid from wn_bbs_text where bbs_text_id=" & ubb.query_string("update_text_id")).Rows(0).Item("bbs_text_user_uid") <> Server.UrlDecode(Session("user_name")) Then
                    Response.Redirect("BBS_Panel.aspx")
                End If
                ' The update uses the same text treatment as the insert, and then the user is sent
                ' to the edited post.
                ubb.sql_execute("update wn_bbs_text set bbs_text_title='" & ubb.nbb(ubb.LoseHtml(bbs_text_title.Text)) & "',bbs_text_catgory='" & bbs_text_catgory.Text.Replace("'", "''") & "',bbs_text_color='" & bbs_text_color.Text.Replace("'", "''") & "',bbs_text_nr='" & ubb.nbb(bbs_text_nr.Text) & "',bbs_text_top='" & bbs_text_top.Checked & "' where bbs_text_id=" & ubb.query_string("update_text_id"))
                Response.Redirect("BBS_Text.aspx?text_id=" + ubb.query_string("update_text_id"))
            End If
        End If
    End Sub
End Class
