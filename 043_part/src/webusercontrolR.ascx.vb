Imports System.Text.RegularExpressions
Public Class web_ascx_WebUserControlR
    Inherits System.Web.UI.UserControl
    Protected WithEvents news_bt As System.Web.UI.WebControls.Label
    Protected WithEvents news_shijian As System.Web.UI.WebControls.Label
    Protected WithEvents news_Author As System.Web.UI.WebControls.Label
    Protected WithEvents new_paihang As System.Web.UI.WebControls.Label
    Protected WithEvents news_text_annex_lable As System.Web.UI.WebControls.Label
    Protected WithEvents news_nr As System.Web.UI.WebControls.Label
    Protected WithEvents UserControlK5 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents DownLoad_button As System.Web.UI.WebControls.ImageButton
    Protected WithEvents DownLoad_saver As System.Web.UI.WebControls.ImageButton
    Protected WithEvents DownLoad_jubao As System.Web.UI.WebControls.ImageButton
    Protected WithEvents DownLoad_text As System.Web.UI.WebControls.Label
    Protected WithEvents news_up_text As System.Web.UI.WebControls.Label
    Protected WithEvents news_down_text As System.Web.UI.WebControls.Label
    Protected WithEvents news_text_pl As System.Web.UI.WebControls.Label
    Public ubb As New functionubb
    Public tb As New datatable
    ''' <summary>
    ''' Holds the statements that pay for the paid content. When the author also has a user row, it
    ''' carries two statements joined by the ▓ character and goes to ubb.sql_execute in a single
    ''' call.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' These public fields are filled by Page_Load on every request, including postbacks. ASP.NET
    ''' runs Load before click handlers, so the download handler below always reads values refilled
    ''' from the current article row.
    ''' </summary>
    Public newsnr_jspagetop As String
    Public newsnr_jspagefoot As String
    Public new_browse_lei As String
    Public new_browse As String
    Public new_browse_jifen As String
    ''' <summary>
    ''' Keeps the raw author value. The name shown in news_Author may have had "admin" replaced, so
    ''' this field is the one compared with the session user and credited in the download handler.
    ''' </summary>
    Public author_sing As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The button images are set only on the first request. On postback they keep their
        ' ImageUrl through view state, which also preserves the disabled images that the click
        ' handlers swap in.
        If IsPostBack = False Then
            DownLoad_button.ImageUrl = ubb.url() + "web_ascx/web_ascx_inages/img-80.GIF"
            DownLoad_saver.ImageUrl = ubb.url() + "web_ascx/web_ascx_inages/img-96.GIF"
            DownLoad_jubao.ImageUrl = ubb.url() + "web_ascx/web_ascx_inages/img-98.GIF"
        End If
        ' Val reads the leading number of the query value, so "12abc" becomes 12 and a non-numeric
        ' value becomes 0. A missing article then matches no row.
        tb = ubb.tables("select new_bt,new_catgory,new_author,new_shijian,new_paihang,new_nr,new_jsplay,new_jspage,new_tw,new_image,new_pl,new_id,new_flei,new_zlei,new_diaocha,new_browse_lei,new_browse,new_browse_jifen,new_annex,new_annex_style from wn_new where new_id=" & Val(ubb.query_string("new_id")))
        ' With no matching row the whole control is hidden and every later step is skipped.
        ' Everything below indexes Rows(0) without further checks.
        If tb.Rows.Count = 0 Then
            Me.Visible = False
            Exit Sub
        End If
        news_bt.Text = tb.Rows(0).Item("new_catgory") & tb.Rows(0).Item("new_bt")
        news_Author.Text = tb.Rows(0).Item("new_author").ToString().Replace("admin", ubb.xml_tables("web_config.xml", "pz_name"))
        author_sing = tb.Rows(0).Item("new_author")
        news_shijian.Text = tb.Rows(0).Item("new_shijian")
        new_paihang.Text = tb.Rows(0).Item("new_paihang")
        new_browse_lei = tb.Rows(0).Item("new_browse_lei")
        new_browse = tb.Rows(0).Item("new_browse")
        new_browse_jifen = tb.Rows(0).Item("new_browse_jifen")

        ' new_nr is the working copy of the body. Each branch below may prepend to it, cut it to
        ' one page or substitute placeholders into it.
        Dim new_nr As String = ubb.fnbb(tb.Rows(0).Item("new_nr"))
        If tb.Rows(0).Item("new_annex") <> "" Then
            Try
                news_text_annex_lable.Text = "<tr><td><div class=""news_text_annex_div"">"
                Dim g As String()
                ' The attachment field is a list of entries separated by ‖, each written as
                ' name∷value. For example, "Size∷2MB‖Type" yields one list row, because "Type" has
                ' fewer than two parts and is skipped.
                g = tb.Rows(0).Item("new_annex").split("‖")
                Dim i As Integer
                Dim s As String()
                For i = 0 To g.Length - 1 Step 1
                    s = g(i).Split("∷")
                    If s.Length < 2 Then Continue For
                    news_text_annex_lable.Text = news_text_annex_lable.Text + "<ul><li id=""news_text_annex_div_ul_li_1"">" + s(0) + "：</li><li id=""news_text_annex_div_ul_li_2"">&nbsp;" + s(1) + "</li></ul>"
                Next
                news_text_annex_lable.Text = news_text_annex_lable.Text + "</div></td></tr><tr><td align=""center""><hr color=""#d3dbe6"" style=""border-bottom-style:inset"" /></td></tr>"
            Catch ex As Exception

            End Try
        End If
        ' The code-runner flag takes precedence over pagination, so an article with both flags is
        ' never split into pages.
        If tb.Rows(0).Item("new_jsplay") = "True" Then
            ' The textarea id is the same literal passed to the runEx, doCopy and saveCode buttons
            ' in the footer, so the two strings must change together.
            newsnr_jspagetop = "<p align=""center""><textarea name=""CodeText33084"" id=""CodeText33084"" style=""width: 550px; height: 300px;"">"
            newsnr_jspagefoot = "</textarea></p><p align=""center""> <input onclick=""runEx('CodeText33084')""  type=""button"" value=""运行代码""/> <input onclick=""doCopy('CodeText33084')""  type=""button"" value=""复制代码""/> <input onclick=""saveCode('CodeText33084')""  type=""button"" value=""另存代码""/></p><p  align=""center""><span class=""string_12_008000_bold"">提示：您可以先修改部分代码再运行，复制代码和保存代码功能在Firefox下无效。</span></p>"
            ' Only the opening markup is added here. The footer with the closing tag is appended
            ' after the image rewriting further down.
            new_nr = newsnr_jspagetop + new_nr
        ElseIf tb.Rows(0).Item("new_jspage") = "True" Then
            Dim jsp_nayid As String
            Dim jsp_jsp As String() '存储HTML文本的数组
            ' Because the pattern is a capturing group, Regex.Split keeps each matched separator
            ' as its own array element. For example, "A<hr…>B" gives "A", separator, "B".
            jsp_jsp = Regex.Split(new_nr, "(<hr.*?page-break-after:always;.*?>)", RegexOptions.IgnoreCase)
            Dim strlist As New ArrayList()
            Dim jsp_jspl As Integer = 0
            For jsp_jspl = 0 To jsp_jsp.Length - 1 Step 1
                ' Only a separator exactly equal to this literal is dropped. A page-break hr
                ' written in any other form stays in the list and becomes a page of its own.
                If jsp_jsp(jsp_jspl) <> "<hr style=""page-break-after:always;"" class=""ke-pagebreak"" />" Then
                    strlist.Add(jsp_jsp(jsp_jspl))
                End If
            Next
            If (ubb.query_string("page_ye")) = "" Then
                ' jsp_nayid is a String, so this stores "1". Both cases are parsed on the next
                ' lines.
                jsp_nayid = 1
            Else
                jsp_nayid = ubb.query_string("page_ye")
            End If
            Dim page_no As Integer
            ' A non-numeric or out-of-range page falls back to the first page. For example, with
            ' three pages, page_ye=5 shows page 1.
            If Not Integer.TryParse(jsp_nayid, page_no) OrElse page_no < 1 OrElse page_no > strlist.Count Then
                page_no = 1
            End If
            new_nr = strlist.Item(page_no - 1)
            ' The footer is built from ubb.web_page with 1 and the total page count.
            newsnr_jspagefoot = ubb.web_page(1, strlist.ToArray().Length)
        End If
        If tb.Rows(0).Item("new_tw") = True Then
            ' Both placeholders are replaced with paths under file_newsimages using the row's
            ' new_image value. The first yields a full IMG tag, the second only the path.
            new_nr = Regex.Replace(new_nr, "(\[\!--文章图片--\!\])", "<IMG src=""file_newsimages/" & tb.Rows(0).Item("new_image") & """>", RegexOptions.IgnoreCase)
            new_nr = Regex.Replace(new_nr, "(\[\!--图片路径--\!\])", "file_newsimages/" & tb.Rows(0).Item("new_image"), RegexOptions.IgnoreCase)
            ' Every <img gets an onload resize to 650 by 650. The footer is appended after the
            ' replacement so its markup is left untouched. When no branch set the footer it is
            ' Nothing, which VB concatenates as an empty string.
            new_nr = Regex.Replace(new_nr, "<img", "<img onload=""javascript:resizeimg(this,650,650)""", RegexOptions.IgnoreCase) + newsnr_jspagefoot
            news_nr.Text = new_nr
        Else
            news_nr.Text = Regex.Replace(new_nr, "<img", "<img onload=""javascript:resizeimg(this,650,650)""", RegexOptions.IgnoreCase) + newsnr_jspagefoot
        End If
        '评论
        If tb.Rows(0).Item("new_pl") = True Then
            ' The comments frame receives the URL-encoded new_id. The inline script calls doReSize
            ' on the frame and reschedules itself every 1000 ms.
            news_text_pl.Text = "<iframe src=""" + ubb.url() + "web_aspx/web_news_pl_text.aspx?new_id=" + Server.UrlEncode(ubb.query_string("new_id")) + """ width=""100%"" scrolling=""No"" frameborder=""0"" id=""newspliframe""></iframe><script>function runResizeTask(iframename) { doReSize(""newspliframe""); setTimeout(""runResizeTask()"", 1000); } runResizeTask();</script>"
        End If

        ' "Up" is the article with the smallest id greater than the current one within the same
        ' new_flei and new_zlei. Quotes are doubled before those values go into the literals.
        Dim tf As datatable = ubb.tables("select top 1 new_url,new_id,new_bt,new_catgory from wn_new where new_id>" & tb.Rows(0).Item("new_id") & " and new_flei='" & tb.Rows(0).Item("new_flei").ToString().Replace("'", "''") & "' and new_zlei='" & tb.Rows(0).Item("new_zlei").ToString().Replace("'", "''") & "' order by new_id asc")
        If tf.Rows.Count > 0 Then
            news_up_text.Text = "<a href=""" + ubb.a_control_href(tf.Rows(0).Item("new_url"), "news_text.aspx?new_id=" & tf.Rows(0).Item("new_id")) + """ >" & tf.Rows(0).Item("new_catgory") & tf.Rows(0).Item("new_bt") & "</a>"

        Else
            news_up_text.Text = "没有了"
        End If
        ' "Down" is the mirror query: the largest id below the current one in the same categories.
        Dim td As datatable = ubb.tables("select top 1 new_url,new_id,new_bt,new_catgory from wn_new where new_id<" & tb.Rows(0).Item("new_id") & " and new_flei='" & tb.Rows(0).Item("new_flei").ToString().Replace("'", "''") & "' and new_zlei='" & tb.Rows(0).Item("new_zlei").ToString().Replace("'", "''") & "' order by new_id desc")
        If td.Rows.Count > 0 Then
            news_down_text.Text = "<a href=""" + ubb.a_control_href(td.Rows(0).Item("new_url"), "news_text.aspx?new_id=" & td.Rows(0).Item("new_id")) + """ >" & td.Rows(0).Item("new_catgory") & td.Rows(0).Item("new_bt") & "</a>"
        Else
            news_down_text.Text = "没有了"
        End If





        tb.Dispose()
    End Sub

    Protected Sub DownLoad_button_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles DownLoad_button.Click
        ' An anonymous visitor gets an alert and a redirect to the login page that carries the
        ' JavaScript-encoded current URL. Response.End stops the request there.
        If ubb.user_login_boolean = False Then
            Response.Write("<script>alert('请先登录或者注册后再重试！');document.location.href='User_Login.aspx?urlfrom=" & System.Web.HttpUtility.JavaScriptStringEncode(Request.Url.ToString()) & "';</script>")
            Response.End()
        Else

            ' The per-user token in Application must equal the one in Session, and the stored site
            ' URL must match. Or evaluates both comparisons. On mismatch the login keys are
            ' removed and the request ends.
            If Application.Item("user_login_app" & Session.Item("user_id")) <> Session.Item("user_login_app" & Session.Item("user_id")) Or Session.Item("user_url") <> ubb.url() Then
                Session.Remove("user_longin")
                Session.Remove("user_name")
                Session.Remove("user_catgory_id")
                Session.Remove("user_catgory_name")
                Response.Write("<script>alert('亲爱的用户：您长时间没有操作，为了帐号安全请重新登录！');top.location='" + ubb.url() + "index.aspx';</script>")
                Response.End()

            End If
            Dim tx As String = ""
            ' tx "A" means no charge: the price is not above zero, or the viewer is the author.
            ' "B" means payment is due. For example, a price of "5" with another viewer gives "B".
            If new_browse_jifen > 0 Then
                If Server.UrlDecode(Session.Item("user_name")) <> author_sing Then
                    tx = "B"
                Else
                    tx = "A"
                End If
            Else
                tx = "A"
            End If
            If tx = "A" Then
                ' Unlocking means showing new_browse, disabling the button with the "done" image,
                ' and revealing the save and report buttons. The paid path below repeats the same
                ' steps.
                DownLoad_text.Text = "<tr><td colspan=""2"">" + new_browse + "</td></tr>"
                DownLoad_button.Enabled = False
                DownLoad_button.ImageUrl = ubb.url() & "web_ascx/web_ascx_inages/img-95.GIF"
                DownLoad_saver.Visible = True
                DownLoad_jubao.Visible = True
            End If
            If tx = "B" Then
                Dim ciji As String = ""
                ' Compared with this literal, the value selects whether the user_jifen or the
                ' user_redB column is charged.
                If new_browse_lei = "积分" Then
                    ciji = "user_jifen"
                Else
                    ciji = "user_redB"
                End If
                ' Reads the viewer's balance in the chosen column and compares it with the price.
                ' If it is lower, one of two alerts ends the request, depending on the column.
                If ubb.tables("select user_redB,user_jifen from wn_user where user_uid='" + Replace(Server.UrlDecode(Session.Item("user_name")), "'", "''") + "'").rows(0).item(ciji) < new_browse_jifen Then
                    If new_browse_lei = "积分" Then
                        Response.Write("<script>alert('你的" + new_browse_lei + "不足于支付本次消费！');history.back();</script>")
                        Response.End()
                    Else
                        Response.Write("<script>alert('你的" + new_browse_lei + "不足于支付本次消费！请登录会员中心充值后重试。');document.location.href='" + ubb.url() + "usercontrolpanel.aspx';</script>")
                        Response.End()
                    End If
                Else
                    ' The buyer is debited by the price, and the author, if present in wn_user, is
                    ' credited with the result rounded to two decimals. For example, a price of 5
                    ' with a balance of 12 leaves 7, and the author gains 5.
                    sql_commandtext = "update wn_user set " + ciji + "=" + ciji + "-" + new_browse_jifen + " where user_uid='" + Replace(Server.UrlDecode(Session.Item("user_name")), "'", "''") + "'"
                    If ubb.scalar("select count(*) from wn_user where user_uid='" + Replace(author_sing, "'", "''") + "'") > 0 Then
                        sql_commandtext = sql_commandtext + "▓" + "update wn_user set " + ciji + "=round(" + ciji + "+" + new_browse_jifen + ",2) where user_uid='" + Replace(author_sing, "'", "''") + "'"
                    End If
                    ubb.sql_execute(sql_commandtext)
                    DownLoad_text.Text = "<tr><td colspan=""2"">" + new_browse + "</td></tr>"
                    DownLoad_button.Enabled = False
                    DownLoad_button.ImageUrl = ubb.url() & "web_ascx/web_ascx_inages/img-95.GIF"
                    DownLoad_saver.Visible = True
                    DownLoad_jubao.Visible = True
                End If
            End If
        End If
    End Sub

    Protected Sub DownLoad_saver_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles DownLoad_saver.Click
        ' Stores a message row from the configured site name to the current user, with the article
        ' title as subject and new_browse as body. The field values come from Page_Load, which
        ' refilled them during this postback.
        ubb.sql_execute("insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('" + ubb.xml_tables("web_config.xml", "pz_name") + "','" + Replace(Server.UrlDecode(Session.Item("user_name")), "'", "''") + "','False','" + Replace(news_bt.Text, "'", "''") + "  有偿文档保存','" + Replace(new_browse, "'", "''") + "','未读')")
        DownLoad_saver.Enabled = False
        DownLoad_saver.ImageUrl = ubb.url() & "web_ascx/web_ascx_inages/img-97.GIF"
    End Sub

    Protected Sub DownLoad_jubao_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles DownLoad_jubao.Click
        ' Stores a report row from the current user to a fixed recipient, with the title and the
        ' new_id query value in the subject and an empty body.
        ubb.sql_execute("insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('" + Replace(Server.UrlDecode(Session.Item("user_name")), "'", "''") + "','管理员','False','" + Replace(news_bt.Text, "'", "''") + "  ID:" + Replace(ubb.query_string("new_id"), "'", "''") + "  非法、无效、广告信息举报','','未读')")
        DownLoad_jubao.Enabled = False
        DownLoad_jubao.ImageUrl = ubb.url() & "web_ascx/web_ascx_inages/img-99.GIF"
    End Sub
End Class
