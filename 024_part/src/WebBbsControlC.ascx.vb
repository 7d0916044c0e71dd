''' <summary>
''' A user control that shows one forum topic with its author's profile and a paged list of replies.
''' It also handles posting, editing and deleting replies, and deleting, pinning and highlighting
''' the topic. Page_Load reads text_id through ubb, counts the view, loads the replies and the topic
''' row, and fills the labels. The click handlers run on postback after Page_Load, so they rely on
''' text_lei_id being set there. SQL is built as text, with sql_num and sql_str applied to
''' query-string and session values. Several statements can be joined with the ▓ character and
''' passed to one ubb.sql_execute call.
''' </summary>
Public Class web_ascx_WebBbsControlC
    Inherits System.Web.UI.UserControl

    Protected WithEvents bbs_textclick As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_textreplycount As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_text_user_uid As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_user_img As Global.System.Web.UI.WebControls.Image
    Protected WithEvents user_lei_string As Global.System.Web.UI.WebControls.Label
    Protected WithEvents user_text_count As Global.System.Web.UI.WebControls.Label
    Protected WithEvents user_reply_count As Global.System.Web.UI.WebControls.Label
    Protected WithEvents user_jifen As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_text_title As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_text_time As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_text_nr As Global.System.Web.UI.WebControls.Label
    Protected WithEvents user_qm_sing As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_text_top As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents bbs_text_essence As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents delete_bbs_text As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents bbs_reply_title As Global.System.Web.UI.WebControls.Label
    Protected WithEvents bbs_reply_nr As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_captcha As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_reply_ok As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents bbs_reply_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label

    '定义发帖ubb类
    Public ubb As New functionubb
    ''' <summary>
    ''' Holds the topic row for text_id; every read below takes Rows(0), so a missing topic throws.
    ''' </summary>
    Public bbs_text_tb As DataTable
    Public bbs_reply_tb As DataTable
    ''' <summary>
    ''' Set in Page_Load from the topic's bbs_text_lei_uid; the reply insert and the topic-delete
    ''' redirect both read it.
    ''' </summary>
    Public text_lei_id As String
    Public page_ye As String
    ''' <summary>
    ''' Shared command buffer; it may hold several statements separated by ▓ for a single
    ''' sql_execute call.
    ''' </summary>
    Dim sql_commandtext As String

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    '把参数转为数字后再拼入SQL
    Private Function sql_num(ByVal value As String) As String
        ' Val reads only the leading number, so "12abc" becomes "12" and "abc" becomes "0"; the
        ' SQL always receives a numeric literal.
        Return CStr(Val(value))
    End Function

    '转义单引号后再拼入SQL
    Private Function sql_str(ByVal value As Object) As String
        ' Appending an empty string turns Nothing into "" before quotes are doubled, so O'Neil
        ' becomes O''Neil inside a quoted SQL literal.
        Return CStr(value & "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the uid that posted the reply, or "" when no reply has that id; manage compares this
    ''' value with the session user.
    ''' </summary>
    Private Function reply_owner(ByVal reply_id As String) As String
        Dim owner_tb As DataTable = ubb.tables("select bbs_reply_user_uid from wn_bbs_reply where bbs_reply_id=" & sql_num(reply_id))
        If owner_tb.Rows.Count = 0 Then Return ""
        Return owner_tb.Rows(0).Item("bbs_reply_user_uid") & ""
    End Function
    ''' <summary>
    ''' Returns the string "True" or "False", not a Boolean; sing picks the rule: "delete", "totop"
    ''' or "edit".
    ''' </summary>
    Function manage(ByVal name As String, ByVal sing As String) As String
        ' Stays "False" for visitors who are not logged in and for any unknown sing value.
        manage = "False"
        ' Follows text_id to the topic's category and splits that category's bbs_lei_manage on
        ' "|"; for example, "admin|mod1" gives {"admin","mod1"}. A missing topic or category row
        ' throws here.
        Dim bbs_lei_manage() As String = ubb.tables("select bbs_lei_manage from wn_bbs_lei where bbs_lei_id=" & ubb.tables("select * from wn_bbs_text where bbs_text_id=" + sql_num(ubb.query_string("text_id"))).Rows(0).Item("bbs_text_lei_uid")).rows(0).item("bbs_lei_manage").split("|")
        If ubb.user_login_boolean() = True Then
            Select Case sing
                Case "delete"
                    ' The session name is URL-decoded before the exact match, so names with
                    ' encoded characters compare in plain form.
                    If Array.IndexOf(bbs_lei_manage, Server.UrlDecode(Session("user_name"))) <> -1 Then
                        manage = "True"
                    Else
                        ' Deleting is allowed for the category's managers or for the post's owner.
                        If name = Server.UrlDecode(Session("user_name")) Then
                            manage = "True"
                        Else
                            manage = "False"
                        End If
                    End If
                Case "totop"
                    ' Only the category's managers pass this rule; ownership is not enough.
                    If Array.IndexOf(bbs_lei_manage, Server.UrlDecode(Session("user_name"))) <> -1 Then
                        manage = "True"
                    Else
                        manage = "False"
                    End If
                Case "edit"
                    ' Only the owner may edit; managers get "False" unless they wrote the post.
                    If name = Server.UrlDecode(Session("user_name")) Then
                        manage = "True"
                    Else
                        manage = "False"
                    End If
            End Select
        End If
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The confirm returns false when the user cancels, which stops the image button's
        ' postback.
        delete_bbs_text.Attributes.Add("onclick", "if (!confirm('您确定要进行主题删除操作吗？')) {return false;}")
        If Request.QueryString("page_ye") = "" Then
            ' The integer 1 is stored as the string "1".
            page_ye = 1
        Else
            page_ye = Request.QueryString("page_ye")
        End If
        ' Everything below needs a topic id, so a request without one is sent to the panel page.
        If ubb.query_string("text_id") = "" Then
            Response.Redirect("BBS_Panel.aspx")
            Exit Sub
        End If
        '用COOKIE标识根据页面标识点击数的加1
        Dim user_ip As String = "True"
        If Request.Cookies("user_look_web") Is Nothing Then
            ' Skips the value check when the cookie is missing, which avoids a null reference.
            GoTo look_up
        End If
        If Request.Cookies("user_look_web").Value.Length = 0 Then
            GoTo look_up
        End If
        If Request.Cookies("user_look_web").Value = Session.SessionID Then
            user_ip = "False"
        End If
look_up:
        If user_ip = "True" Then
            ubb.sql_execute("update wn_bbs_text set bbs_text_click=bbs_text_click+1 where bbs_text_id=" + sql_num(ubb.query_string("text_id")))
            ' No Expires is set, so this is a browser-session cookie.
            Response.Cookies("user_look_web").Value = Session.SessionID
        End If

        Dim sql_fields As String = "bbs_reply_id,bbs_reply_lei_id,bbs_reply_text_id,bbs_reply_user_uid,bbs_reply_text,bbs_reply_time"
        ' Starts with "and" because the count query below appends it after "where bbs_reply_id>0".
        Dim sql_where As String = "and bbs_reply_text_id=" + sql_num(ubb.query_string("text_id")) + ""
        Dim sql_order As String = "order by bbs_reply_id asc"
        Dim sql_page_size As String
        sql_page_size = 10
        ' Fetches one page of replies; the page number is read from the query string through ubb,
        ' not from the page_ye field.
        bbs_reply_tb = ubb.tables(ubb.sql_page(sql_page_size, sql_fields, "wn_bbs_reply", "bbs_reply_id", ubb.query_string("page_ye"), sql_where, sql_order, "1"))
        Dim bbs_reply_count As Integer = ubb.scalar("select count(*) from wn_bbs_reply where bbs_reply_id>0" + sql_where)
        ' Ceiling division gives the page count: 23 replies give (23+10-1)\10 = 3 pages, 20 give
        ' 2, and 0 give 0.
        Dim page_ye_count As Integer = ((bbs_reply_count + sql_page_size - 1) \ sql_page_size)
        web_page.Text = ubb.web_page(bbs_reply_count, page_ye_count)
        bbs_text_tb = ubb.tables("select * from wn_bbs_text where bbs_text_id=" + sql_num(ubb.query_string("text_id")))
        ' A non-empty category puts a bracketed prefix on the title, such as "[News] Title".
        If bbs_text_tb.Rows(0).Item("bbs_text_catgory") <> "" Then
            bbs_text_title.Text = "[" & bbs_text_tb.Rows(0).Item("bbs_text_catgory") & "] " & bbs_text_tb.Rows(0).Item("bbs_text_title")
        Else
            bbs_text_title.Text = bbs_text_tb.Rows(0).Item("bbs_text_title")
        End If
        bbs_textclick.Text = bbs_text_tb.Rows(0).Item("bbs_text_click")
        bbs_textreplycount.Text = bbs_reply_count
        ' Adds an onload handler to every <img tag, in any letter case, so the page's resizeimg
        ' script gets each image with 775 and 650.
        bbs_text_nr.Text = System.Text.RegularExpressions.Regex.Replace(bbs_text_tb.Rows(0).Item("bbs_text_nr"), "<img", "<img onload=""javascript:resizeimg(this,775,650)""", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        bbs_text_time.Text = bbs_text_tb.Rows(0).Item("bbs_text_time")
        ' The flags are stored as the text "True" or "False"; each set flag adds its badge image
        ' after the time.
        If bbs_text_tb.Rows(0).Item("bbs_text_essence") = "True" Then
            bbs_text_time.Text += "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<img src=""images/digest_1.gif"">"
        End If
        If bbs_text_tb.Rows(0).Item("bbs_text_top") = "True" Then
            bbs_text_time.Text += "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;<img src=""images/digest_2.gif"">"
        End If
        bbs_reply_title.Text = bbs_text_tb.Rows(0).Item("bbs_text_title")
        bbs_text_user_uid.Text = bbs_text_tb.Rows(0).Item("bbs_text_user_uid")
        text_lei_id = bbs_text_tb.Rows(0).Item("bbs_text_lei_uid")
        ' Reads the author's profile; Rows(0) throws if the author's uid has no row in wn_user.
        Dim bbs_user_info As DataTable = ubb.tables("select top 1 user_lei,user_img,user_qm,user_jifen from wn_user where user_uid='" + sql_str(bbs_text_tb.Rows(0).Item("bbs_text_user_uid")) + "'")
        bbs_user_img.ImageUrl = ubb.url + "file_editorfile/" & bbs_user_info.Rows(0).Item("user_img")
        ' Turns the author's numeric user_lei into its display name with a second lookup.
        user_lei_string.Text = ubb.tables("select top 1 user_lei_name from wn_user_lei where user_lei_id=" & bbs_user_info.Rows(0).Item("user_lei")).rows(0).item("user_lei_name")
        user_qm_sing.Text = bbs_user_info.Rows(0).Item("user_qm")
        user_jifen.Text = bbs_user_info.Rows(0).Item("user_jifen")
        user_text_count.Text = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_user_uid='" + sql_str(bbs_text_tb.Rows(0).Item("bbs_text_user_uid")) + "'")
        user_reply_count.Text = ubb.scalar("select count(*) from wn_bbs_reply where bbs_reply_user_uid='" + sql_str(bbs_text_tb.Rows(0).Item("bbs_text_user_uid")) + "'")
        If ubb.query_string("update_reply_id") <> "" Then
            ' Loads the stored text only on the first request, so the postback that submits the
            ' edit keeps what the user typed.
            If IsPostBack = False Then
                Dim reply_tb As DataTable = ubb.tables("select bbs_reply_text from wn_bbs_reply where bbs_reply_id=" + sql_num(ubb.query_string("update_reply_id")))
                If reply_tb.Rows.Count > 0 Then bbs_reply_nr.Text = reply_tb.rows(0).item("bbs_reply_text")
            End If
        End If
        If ubb.query_string("delete_reply_id") <> "" Then
            ' A reply that is not found has owner "", so only a manager can pass; a refused delete
            ' does nothing, with no message.
            If manage(reply_owner(ubb.query_string("delete_reply_id")), "delete") = "True" Then
                ubb.sql_execute("delete from wn_bbs_reply where bbs_reply_id=" + sql_num(ubb.query_string("delete_reply_id")))
                ' The script alerts, then reloads the topic at the same page once the control has
                ' rendered.
                Response.Write("<script>alert('删除成功！');document.location.href='BBS_Text.aspx?text_id=" + ubb.query_string("text_id") + "&page_ye=" + ubb.query_string("page_ye") + "';</script>")
            End If
        End If
    End Sub


    Protected Sub bbs_reply_ok_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles bbs_reply_ok.Click
        ' Checks run in order: empty content, empty captcha, then a captcha mismatch; only the
        ' first failure is shown.
        If bbs_reply_nr.Text = "" Then
            bbs_reply_ts.Text = "回复内容不能为空，请修正后重试！"
        ElseIf bbs_captcha.Text = "" Then
            bbs_reply_ts.Text = "验证码不能为空，请修正后重试！"
        ElseIf bbs_captcha.Text <> Session("captcha_int") Then
            bbs_reply_ts.Text = "输入的验证码不正确,请修正后重试"
        Else
            ' Removing the captcha after a match means a resubmitted form needs a new code.
            Session.Remove("captcha_int")
            If ubb.query_string("update_reply_id") = "" Then
                ' The new reply and the poster's point bonus go as two ▓-joined statements in one
                ' call; the bonus amount comes from pz_jifen_add_bbsreply in web_config.xml.
                sql_commandtext = "insert into wn_bbs_reply(bbs_reply_lei_id,bbs_reply_text_id,bbs_reply_user_uid,bbs_reply_text)values(" + text_lei_id + "," + sql_num(ubb.query_string("text_id")) + ",'" + sql_str(Server.UrlDecode(Session("user_name"))) + "','" & ubb.nbb(bbs_reply_nr.Text) & "')"
                sql_commandtext += "▓update wn_user set user_jifen=user_jifen+" + ubb.xml_tables("web_config.xml", "pz_jifen_add_bbsreply") + " where user_uid='" + sql_str(Server.UrlDecode(Session("user_name"))) + "'"
                ubb.sql_execute(sql_commandtext)
                ' The message cookie expires five seconds later, long enough for the page after
                ' the redirect to read it.
                Response.Cookies("jspointout").Value = Server.UrlEncode("回复成功！个人积分 + " + ubb.xml_tables("web_config.xml", "pz_jifen_add_bbsreply"))
                Response.Cookies("jspointout").Expires = DateAdd("s", 5, Now)
                Response.Redirect("BBS_Text.aspx?text_id=" + ubb.query_string("text_id"))
            ElseIf manage(reply_owner(ubb.query_string("update_reply_id")), "edit") <> "True" Then
                bbs_reply_ts.Text = "您无权编辑此回复！"
            Else
                ubb.sql_execute("update wn_bbs_reply set bbs_reply_text='" & ubb.nbb(bbs_reply_nr.Text) & "' where bbs_reply_id=" & sql_num(ubb.query_string("update_reply_id")))
                Response.Cookies("jspointout").Value = Server.UrlEncode("编辑成功！")
                Response.Cookies("jspointout").Expires = DateAdd("s", 5, Now)
                ' Keeps the current reply page and jumps to the anchor named from the bbs_reply
                ' query value.
                Response.Redirect("BBS_Text.aspx?text_id=" + ubb.query_string("text_id") + "&page_ye=" + ubb.query_string("page_ye") + "#bbs_reply_" + ubb.query_string("bbs_reply"))
            End If
        End If
    End Sub

    Protected Sub delete_bbs_text_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles delete_bbs_text.Click
        ' Replies are deleted first and the topic second, in one sql_execute call.
        sql_commandtext = "delete from wn_bbs_reply where bbs_reply_text_id=" + sql_num(ubb.query_string("text_id"))
        sql_commandtext += "▓delete from wn_bbs_text where bbs_text_id=" + sql_num(ubb.query_string("text_id"))
        ubb.sql_execute(sql_commandtext)
        ' Uses the text_lei_id captured in Page_Load, which has already run for this postback.
        Response.Redirect("BBS_Tables.aspx?bbs_category_id=" + text_lei_id)
    End Sub

    Protected Sub bbs_text_top_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles bbs_text_top.Click
        Dim bbs_text_id_top As String = ubb.tables("select bbs_text_top from wn_bbs_text where bbs_text_id=" + sql_num(ubb.query_string("text_id"))).Rows(0).Item("bbs_text_top")
        ' Toggles the pin: "False" becomes "True", and any other stored value becomes "False".
        If bbs_text_id_top = "False" Then
            sql_commandtext = "update wn_bbs_text set bbs_text_top='True' where bbs_text_id=" + sql_num(ubb.query_string("text_id"))
        Else
            sql_commandtext = "update wn_bbs_text set bbs_text_top='False' where bbs_text_id=" + sql_num(ubb.query_string("text_id"))
        End If
        ubb.sql_execute(sql_commandtext)
        Response.Redirect("BBS_Text.aspx?text_id=" + ubb.query_string("text_id"))
    End Sub

    Protected Sub bbs_text_essence_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles bbs_text_essence.Click
        Dim bbs_text_id_essence As String = ubb.tables("select bbs_text_essence from wn_bbs_text where bbs_text_id=" + sql_num(ubb.query_string("text_id"))).Rows(0).Item("bbs_text_essence")
        ' Same toggle for the highlight flag: "False" becomes "True", and anything else becomes
        ' "False".
        If bbs_text_id_essence = "False" Then
            sql_commandtext = "update wn_bbs_text set bbs_text_essence='True' where bbs_text_id=" + sql_num(ubb.query_string("text_id"))
        Else
            sql_commandtext = "update wn_bbs_text set bbs_text_essence='False' where bbs_text_id=" + sql_num(ubb.query_string("text_id"))
        End If
        ubb.sql_execute(sql_commandtext)
        Response.Redirect("BBS_Text.aspx?text_id=" + ubb.query_string("text_id"))
    End Sub
End Class
