' Front pages beside the articles: comments and replies, mood, poll, survey, embed scripts, chat, error page.
<Collection("site")>
Public Class FrontAsideTests
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    Private Function Num(sql As String) As Long
        Return CLng(site.Rows(sql)(0).Values.First())
    End Function

    Private Shared Function Form(ParamArray kv() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To kv.Length - 1 Step 2
            d(kv(i)) = kv(i + 1)
        Next
        Return d
    End Function

    ' An empty comment is refused, a real one is stored and listed; a reply to it must not be empty and needs the captcha.
    <Fact>
    Public Sub CommentIsStoredAndReplyTakesTheCaptcha()
        Dim v = site.Visitor(), url = "web_aspx/web_news_pl_text.aspx?new_id=7"
        v.Get(url)
        v.Post(url, Form("new_pl_nr", "", "new_pl_ok", "发表评论"))
        Assert.Equal(0L, Num("select count(*) from wn_new_pl where pl_uid=7"))
        Assert.Contains("评论测试一二三", v.Post(url, Form("new_pl_nr", "评论测试一二三", "new_pl_ok", "发表评论")))
        Dim hy = "parrot/user_new_pl_hy.aspx?pl_id=" & Num("select pl_id from wn_new_pl where pl_uid=7")
        v.Get(hy)
        Assert.Contains("回应内容不能为空", v.Post(hy, Form("pl_hy", "", "pl_hy_captcha", "12", "pl_hy_ok", "提交回应")))
        Assert.Contains("验证码不正确", v.Post(hy, Form("pl_hy", "回应测试", "pl_hy_captcha", "12", "pl_hy_ok", "提交回应")))
        Assert.Contains("回应评论成功", v.Post(hy, Form("pl_hy", "回应测试", "pl_hy_captcha", v.Captcha(), "pl_hy_ok", "提交回应")))
        Assert.Contains("回应测试", CStr(site.Rows("select pl_nr from wn_new_pl where pl_uid=7")(0)("pl_nr")))
    End Sub

    ' A mood vote and an article-poll vote count once per visitor.
    <Fact>
    Public Sub MoodAndPollVotesCountOncePerVisitor()
        Dim v = site.Visitor(), mood = "web_aspx/web_news_mood_select.aspx?news_id=9", poll = "web_aspx/web_news_diaocha.aspx?dc_id=1"
        For i = 1 To 2
            v.Get(mood)
            v.Post(mood, Form("ImageButton2.x", "5", "ImageButton2.y", "5"))
            v.Get(poll)
            v.Post(poll, Form("new_dc_radio", "3", "new_dc_ok", "投票"))
        Next
        Assert.Contains("你已经投过票了", v.Html)
        Assert.Equal(1L, Num("select count(*) from wn_new_mood where mood_news_id=9"))
        Assert.Equal(1L, Num("select wn_dc_int from wn_new_dc where wn_dc_id=3"))
    End Sub

    ' The site survey ([!--check--]) adds the vote to wn_dc.dc_jg.
    <Fact>
    Public Sub SurveyVoteCounts()
        Dim v = site.Visitor(), url = "web_aspx/web_diaocha.aspx"
        Assert.Contains("您对本站的印象如何", v.Get(url))
        Dim before = Num("select dc_jg from wn_dc where dc_id=2")
        Assert.Contains("谢谢你的参与", v.Post(url, Form("dc_list", "2", "dc_ok", "投票")))
        Assert.Equal(before + 1, Num("select dc_jg from wn_dc where dc_id=2"))
    End Sub

    ' Each embed script (web_js, as the admin pages build their tags) writes the seeded content.
    <Fact>
    Public Sub EmbedScriptsWriteSeededContent()
        Dim v = site.Visitor()
        For Each js In {"web_news_table.aspx?news_id=1&jsno=&random=False&news_class=class_1&news_width=300&news_height=250&news_top=5&news_image=False&news_image_url=&news_bottom=True&news_weight=False&news_color=000000&news_shijian=True&news_paihang=False&news_author=False&timesing=|新闻中心第25期",
                        "web_diyclass.aspx?id=1|新闻中心第25期",
                        "web_wz.aspx?id=1&jsno=&width=300&height=200&color=333333&size=12&lineheight=20&weight=False&html=False&img=False|公司简介示例内容",
                        "web_flash.aspx?width=300&height=200&class=class-1&classid=0&pics=a.jpg|b.jpg&links=x.aspx|y.aspx&style=|b.jpg"}
            Dim p = js.LastIndexOf("|"c), body = v.Get("web_js/" & js.Substring(0, p))
            Assert.Contains("document.write(", body)
            Assert.Contains(js.Substring(p + 1), body)
        Next
    End Sub

    ' The chat window stores the visitor's message and shows it back.
    <Fact>
    Public Sub ChatStoresTheVisitorsMessage()
        Dim v = site.Visitor(), text = "咨询" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Assert.Contains("web_Customerserver_add.aspx", v.Get("web_aspx/web_Customerserver.aspx"))
        v.Get("web_aspx/web_Customerserver_add.aspx")
        Assert.Contains(text, v.Post("web_aspx/web_Customerserver_add.aspx", Form("TextBox1", text, "button1", "发送")))
        Assert.Equal(1L, Num("select count(*) from wn_Customer_text where info_text='" & text & "'"))
    End Sub

    ' The error page and the QQ service fragment open without an error.
    <Fact>
    Public Sub ErrorPageAndServiceLinksOpen()
        Dim v = site.Visitor()
        Assert.Contains("页面出错", v.Get("Server_Error.aspx"))
        Assert.Contains("wpa.qq.com", v.Get("web_aspx/web_qq_tbao.aspx"))
    End Sub
End Class
