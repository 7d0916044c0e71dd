Imports System.Text.RegularExpressions

<Collection("site")>
Public Class AdminTests
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' The admin area sits behind the licence check: each admin page compiles and answers with its refusal.
    <Fact>
    Public Sub AdminPagesAnswerWithTheLicenceRefusal()
        For Each page In IO.Directory.GetFiles(IO.Path.Combine(site.Dir, "parrot"), "*.aspx")
            Dim name = IO.Path.GetFileName(page)
            If {"index.aspx", "uploadcms.aspx", "user_new_pl_hy.aspx", "admin_Customerserver_add.aspx", "admin_nav.aspx", "admin_news_gather_replace.aspx", "web_news_gather_action.aspx", "admin_changpin.aspx", "admin_ddadd.aspx"}.Contains(name) Then Continue For ' their code has no licence check
            Assert.True(site.Visitor().Get("parrot/" & name).Contains("程序被非法修改"), name)
        Next
    End Sub

    ' The admin login refuses a wrong password; the seeded account opens the session and goes to admin.aspx, which still refuses.
    <Fact>
    Public Sub AdminLoginChecksThePasswordThenLeadsToTheRefusingFrameset()
        Dim v = site.Visitor()
        v.Get("parrot/index.aspx")
        Assert.Contains("用户名或密码错误", v.Post("parrot/index.aspx", New Dictionary(Of String, String) From {{"admin_name", "admin"}, {"admin_mima", "wrong"}, {"login_ok", "登 录"}}))
        Assert.Contains("程序被非法修改", v.Post("parrot/index.aspx", New Dictionary(Of String, String) From {{"admin_name", "admin"}, {"admin_mima", "admin"}, {"login_ok", "登 录"}}))
    End Sub

    ' The operator's chat reply (no licence check in its code) is stored as an 在线客服 message in the visitor's conversation.
    <Fact>
    Public Sub OperatorChatReplyIsStored()
        Dim v = site.Visitor(), text = "reply" & Guid.NewGuid().ToString("N").Substring(0, 8)
        v.Get("parrot/admin_Customerserver_add.aspx?customer_name=10.0.0.9")
        v.Post("parrot/admin_Customerserver_add.aspx?customer_name=10.0.0.9", New Dictionary(Of String, String) From {{"TextBox1", text}, {"button1", "发送回复"}})
        Dim row = site.Rows("select info_name, info_ip from wn_Customer_text where info_text='" & text & "'").Single()
        Assert.Contains("在线客服", CStr(row("info_name")))
        Assert.Equal("10.0.0.9", CStr(row("info_ip"))) ' the reply joins that visitor's conversation
    End Sub

    ' Navigation (no licence check in its code): choosing an external link shows name and address; adding stores the entry.
    <Fact>
    Public Sub ExternalNavigationLinkIsAdded()
        Dim v = site.Visitor(), name = "nav" & Guid.NewGuid().ToString("N").Substring(0, 8)
        v.Get("parrot/admin_nav.aspx")
        Assert.Contains("name=""n_url""", v.Post("parrot/admin_nav.aspx", New Dictionary(Of String, String) From {{"__EVENTTARGET", "n_lei"}, {"n_lei", "外部导航连接"}}))
        Assert.Contains("成功添加一个导航", v.Post("parrot/admin_nav.aspx", New Dictionary(Of String, String) From {{"__EVENTTARGET", ""}, {"n_lei", "外部导航连接"}, {"n_bt", name}, {"n_url", "http://nav.example/"}, {"n_px", "9"}, {"n_open", "_blank"}, {"add_new_lei_ok", "添加导航"}}))
        Dim row = site.Rows("select n_url, n_open, n_fid from wn_nav where n_bt='" & name & "'").Single()
        Assert.Equal("http://nav.example/", CStr(row("n_url")))
        Assert.Equal("_blank", CStr(row("n_open")))
    End Sub
    ' Gathering word list (no licence check in its code): the posted list is stored.
    <Fact>
    Public Sub GatherReplaceWordsAreSaved()
        Dim v = site.Visitor(), words = "w" & Guid.NewGuid().ToString("N").Substring(0, 8) & ",替换词"
        v.Get("parrot/admin_news_gather_replace.aspx")
        Assert.Contains("词库更新成功", v.Post("parrot/admin_news_gather_replace.aspx", New Dictionary(Of String, String) From {{"pz_gatherreplace", words}, {"gather_replace_ok", "保存词库"}}))
        Assert.Equal(words, CStr(site.Rows("select pz_gatherreplace from wn_pz").First()("pz_gatherreplace")))
    End Sub

    ' Running a gathering rule (no licence check): the list page on this site is read and each linked article becomes a wn_new row.
    <Fact>
    Public Sub GatheringRuleInsertsTheLinkedArticles()
        Dim key = "g" & Guid.NewGuid().ToString("N").Substring(0, 8), host = site.BaseUrl.TrimEnd("/"c)
        IO.File.WriteAllText(IO.Path.Combine(site.Dir, "html", key & "_list.html"), "<div id=""list""><a href=""/html/" & key & "_1.html"">1</a></div>")
        IO.File.WriteAllText(IO.Path.Combine(site.Dir, "html", key & "_1.html"), "<h1>" & key & "标题</h1><div id=""nr""><p>正文</p></div>")
        site.Rows("insert into wn_new_caiji(new_caiji_name,new_caiji_flei,new_caiji_author,new_caiji_verify,new_caiji_pl,new_caiji_charset,new_caiji_com,new_caiji_newtablesurl,new_caiji_newtablestop,new_caiji_newtablesfoot,new_caiji_newtexturl,new_caiji_newbttop,new_caiji_newbtfoot,new_caiji_newnrtop,new_caiji_newnrfoot) values('" & key & "','1','admin','已审','True','utf-8','" & host & "','" & host & "/html/" & key & "_list.html','<div id=""list"">','</div>','/html/" & key & "_\d\.html','<h1>','</h1>','<div id=""nr"">','</div>')")
        Dim id = site.Rows("select new_caiji_id from wn_new_caiji where new_caiji_name='" & key & "'").Single()("new_caiji_id")
        Assert.Contains("数据采集完成", site.Visitor().Get("parrot/web_news_gather_action.aspx?id=" & id))
        Assert.Equal("<p>正文</p>", CStr(site.Rows("select new_nr from wn_new where new_bt='" & key & "标题'").Single()("new_nr")))
    End Sub

    ' Product list (no licence check): a ticked product is taken off the shelf.
    <Fact>
    Public Sub ProductListTakesTheTickedProductOffTheShelf()
        Dim name = "p" & Guid.NewGuid().ToString("N").Substring(0, 8), v = site.Visitor()
        site.Rows("insert into wn_cp(cp_name,cp_flei,cp_jg,cp_verify) values('" & name & "','1',10,'上架')")
        Dim id = site.Rows("select cp_id from wn_cp where cp_name='" & name & "'").Single()("cp_id").ToString()
        Assert.Contains(name, v.Get("parrot/admin_changpin.aspx"))
        v.Post("parrot/admin_changpin.aspx", New Dictionary(Of String, String) From {{"cp_int_id", id}, {"cp_quantity_downverify", "下架"}})
        Assert.Equal("下架", CStr(site.Rows("select cp_verify from wn_cp where cp_id=" & id).Single()("cp_verify")))
    End Sub

    ' Buy-now link maker (no licence check): the link to Shop_Goods.aspx carries the item and a signature,
    ' which the order form takes; with an altered price it goes back to the home page.
    <Fact>
    Public Sub OrderLinkCarriesTheItemAndASignature()
        Dim v = site.Visitor()
        v.Get("parrot/admin_ddadd.aspx")
        Dim html = WebUtility.HtmlDecode(v.Post("parrot/admin_ddadd.aspx", New Dictionary(Of String, String) From {{"dd_name", "USB Hub"}, {"dd_spmunber", "A100"}, {"dd_howmoney", "12.5"}, {"dd_spsl", "2"}, {"dd_yf", "3"}, {"dd_zffs", "alipay"}, {"Button1", "生成链接代码"}}))
        Dim link = Regex.Match(html, "Shop_Goods\.aspx\?name=USB\+Hub&hh=A100&jg=12\.5&sl=2&yf=3&fs=alipay&time=\d{14}&md5=[0-9A-F]{32}(?="")").Value
        Assert.NotEqual("", link)
        Assert.Contains("商品单价：</td><td>￥12.5", v.Get(link))
        Assert.DoesNotContain("在线订单", v.Get(link.Replace("jg=12.5", "jg=1")))
        v.Get("parrot/admin_ddadd.aspx")
        html = WebUtility.HtmlDecode(v.Post("parrot/admin_ddadd.aspx", New Dictionary(Of String, String) From {{"dd_name", "Tom's"}, {"dd_spmunber", "A101"}, {"dd_howmoney", "5"}, {"dd_spsl", "1"}, {"dd_yf", "0"}, {"dd_zffs", "alipay"}, {"Button1", "生成链接代码"}}))
        link = Regex.Match(html, "Shop_Goods\.aspx\?name=Tom%27s&[^""]*").Value
        v.Get(link)
        Dim ok = v.Field("add_dd_ok")
        Assert.Contains("订单提交成功", v.Post(link, New Dictionary(Of String, String) From {{v.Field("dd_xm"), "张三"}, {v.Field("dd_dh"), "13800000000"}, {v.Field("dd_dz"), "地址"}, {ok & ".x", "1"}, {ok & ".y", "1"}}))
    End Sub
End Class
