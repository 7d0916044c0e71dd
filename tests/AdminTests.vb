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
            If name = "index.aspx" OrElse name = "uploadcms.aspx" Then Continue For
            If {"admin_Customer_auto.aspx", "admin_Customerserver_add.aspx", "admin_nav.aspx"}.Contains(name) Then Continue For ' their code has no licence check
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

    ' Chat auto-replies (no licence check in its code): a keyword and its reply are stored and listed.
    <Fact>
    Public Sub ChatAutoReplyIsAddedAndListed()
        Dim v = site.Visitor(), key = "kw" & Guid.NewGuid().ToString("N").Substring(0, 8)
        v.Get("parrot/admin_Customer_auto.aspx")
        Assert.Contains(key, v.Post("parrot/admin_Customer_auto.aspx", New Dictionary(Of String, String) From {{"add_auto_key", key}, {"add_auto_txt", "自动回复"}, {"add_auto_ok", "添加记录"}}))
        Assert.Equal("自动回复", CStr(site.Rows("select auto_txt from wn_Customer_auto where auto_key='" & key & "'").Single()("auto_txt")))
    End Sub

    ' The operator's chat reply (no licence check in its code) is stored as an 在线客服 message.
    <Fact>
    Public Sub OperatorChatReplyIsStored()
        Dim v = site.Visitor(), text = "reply" & Guid.NewGuid().ToString("N").Substring(0, 8)
        v.Get("parrot/admin_Customerserver_add.aspx?customer_name=10.0.0.9")
        v.Post("parrot/admin_Customerserver_add.aspx?customer_name=10.0.0.9", New Dictionary(Of String, String) From {{"TextBox1", text}, {"button1", "发送回复"}})
        Assert.Contains("在线客服", CStr(site.Rows("select info_name from wn_Customer_text where info_text='" & text & "'").Single()("info_name")))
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
End Class
