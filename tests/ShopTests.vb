Imports System.Text.RegularExpressions

' Shop: product list, product page, cart and cart order, reviews, side boxes, embed script, Alipay return pages.
<Collection("site")>
Public Class ShopTests
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' A visitor who put products in the cart through the product page's add-to-cart link.
    Private Function Shopper(ParamArray ids As Integer()) As Browser
        ' Assigning to the function name sets its return value, and the same browser then adds
        ' every product in turn. After the loop, Html holds the page reached by the last add.
        Shopper = site.Visitor()
        For Each id In ids
            Shopper.Get("shop_text.aspx?cp_id=" & id)
            ' The add-to-cart link is read from the product page, and HtmlDecode turns &amp; back
            ' into & before it is requested.
            Shopper.Get(WebUtility.HtmlDecode(Regex.Match(Shopper.Html, "href=""(shoptrolley.aspx\?cp_id=\d+)"">加入购物车").Groups(1).Value))
        Next
    End Function

    <Fact>
    Public Sub ProductListShowsSeededProductsFiltersByCategoryAndPages()
        Dim b = site.Visitor()
        Assert.Contains("蓝牙耳机", b.Get("shop_tables.aspx"))
        b.Get("shop_tables.aspx?cp_lei=1")
        Assert.Contains("无线鼠标", b.Html)
        Assert.DoesNotContain("办公文具", b.Html)
        b.Get("shop_tables.aspx?cp_lei=2")
        ' Category 2 has 28 products. Page 1 shows 27 items and page 2 shows the one left.
        Assert.Contains("当前共有 28 条信息 | 共 2 页", b.Html)
        Assert.Equal(27, Regex.Matches(b.Html, "class=""shop_v_item""").Count)
        b.Get("shop_tables.aspx?cp_lei=2&page_ye=2")
        Assert.Contains("第 2 页", b.Html)
        Assert.Single(Regex.Matches(b.Html, "class=""shop_v_item"""))
    End Sub

    <Fact>
    Public Sub ProductPageShowsPriceAndText()
        Dim html = site.Visitor().Get("shop_text.aspx?cp_id=2")
        Assert.Contains("机械键盘", html)
        Assert.Contains("￥299", html)
        Assert.Contains("机械键盘的详细介绍", html)
        Assert.Contains("Shop_Goods.aspx?cp_id=2", html)
        ' A product with cp_shop_url 'message.aspx' and cp_verify '下架' is inserted. Its page,
        ' found as the highest cp_id, must contain ly_nr, an input id of the guestbook form.
        site.Rows("insert into wn_cp (cp_name,cp_hh,cp_flei,cp_pp_flei,cp_jg,cp_yf,cp_bz,cp_nr,cp_shop_url,cp_verify) values ('外链商品','EXT','99','1',1,0,'x','x','message.aspx','下架')")
        Assert.Contains("ly_nr", site.Visitor().Get("shop_text.aspx?cp_id=" & site.Rows("select max(cp_id) as id from wn_cp")(0)("id").ToString()))
    End Sub

    ' The cart lists its products with their sum; ＋ and 删除 act on their own product only (11 and 1: 9.9 and 59).
    <Fact>
    Public Sub CartShowsTwoProductsWithTheirSumAndEditsEachAlone()
        Dim s = Shopper(1, 2)
        Assert.Contains("无线鼠标", s.Html)
        Assert.Contains("机械键盘", s.Html)
        ' 358 is the sum of product 1 (59) and product 2 (299).
        Assert.Contains("<span id=""trolley_sum"">358</span>", s.Html)
        s = Shopper(11, 1)
        ' With products 11 (9.9) and 1 (59) in the cart, the ＋ link for entry 1%7c1 is followed.
        ' 9.9 + 2 × 59 gives 127.9.
        s.Get(WebUtility.HtmlDecode(Regex.Match(s.Html, "href=""(shoptrolley.aspx\?shop=1%7c1&amp;shop_sl_up=[^""]+)"">＋").Groups(1).Value))
        Assert.Contains("<span id=""trolley_sum"">127.9</span>", s.Html)
        ' Following the delete link for 1%7c2 removes product 1 and leaves only product 11's 9.9.
        ' This link has no &amp;, so it is used without decoding.
        s.Get(Regex.Match(s.Html, "href=""(shoptrolley.aspx\?delete=1%7c2)"">删除").Groups(1).Value)
        Assert.Contains("<span id=""trolley_sum"">9.9</span>", s.Html)
        Assert.DoesNotContain("无线鼠标", s.Html)
    End Sub

    <Fact>
    Public Sub CartOrderRefusesAnEmptyNameThenIsStored()
        Dim s = Shopper(1, 3), addr = "地址" & Guid.NewGuid().ToString("N")
        Dim ok = s.Field("trolley_ok"), f = New Dictionary(Of String, String) From {{s.Field("dd_xm"), ""}, {s.Field("dd_dh"), "13800000000"}, {s.Field("dd_dz"), addr}, {ok & ".x", "1"}, {ok & ".y", "1"}}
        ' The empty name must be refused, and no order row may be stored for this address. The
        ' same form is then posted again with the name filled in.
        Assert.Contains("有必填项为填", s.Post("shoptrolley.aspx", f))
        Assert.Empty(site.Rows("select * from wn_cp_dd where dd_dz='" & addr & "'"))
        f(s.Field("dd_xm")) = "张三"
        Assert.Contains("订单提交成功", s.Post("shoptrolley.aspx", f))
        Dim row = Assert.Single(site.Rows("select * from wn_cp_dd where dd_dz='" & addr & "'"))
        Assert.Equal("trolleys", CStr(row("dd_cp_id")))
        ' The cart order stores dd_cp_id as "trolleys" and lists products 1 and 3, each with "|1".
        ' The goods total of 258 is 59 + 199, and dd_cp_hj is 10 more at 268.
        Assert.Equal("1|1,3|1", CStr(row("dd_hh")))
        Assert.Equal(258.0, CDbl(row("dd_cp_jg")))
        Assert.Equal(268.0, CDbl(row("dd_cp_hj")))
    End Sub

    <Fact>
    Public Sub MembersReviewIsStored()
        Dim b = site.Login("test", "test123"), text = "好评" & Guid.NewGuid().ToString("N")
        b.Get("web_aspx/web_cp_pl_text.aspx?cp_id=6")
        ' The review is posted by the logged-in member test on product 6's review page. It must be
        ' stored with pl_uid 6 and the member's name.
        Assert.Contains(text, b.Post("web_aspx/web_cp_pl_text.aspx?cp_id=6", New Dictionary(Of String, String) From {{"cp_pl_nr", text}, {"cp_pl_ok", "发表评论"}}))
        Assert.Single(site.Rows("select * from wn_cp_pl where pl_uid=6 and pl_user_name='test' and pl_nr='" & text & "'"))
    End Sub

    <Fact>
    Public Sub RandomAndMiniCartBoxesRender()
        Dim s = Shopper(2)
        s.Get("shop_tables.aspx")
        ' After one product is added, the product list shows the mini cart with 1 item and
        ' includes the random-products box.
        Assert.Contains("购物车：1 件商品", s.Html)
        Assert.Contains("web_aspx/web_shop_randomtable.aspx", s.Html)
        Assert.Contains("随机推荐", s.Get("web_aspx/web_shop_randomtable.aspx"))
        ' Html now holds the random box's page, which must link to at least one product.
        Assert.Matches("shop_text.aspx\?cp_id=\d+", s.Html)
    End Sub

    <Fact>
    Public Sub EmbedScriptWritesTheCategorysProducts()
        Dim js = site.Visitor().Get("web_js/web_shop_table.aspx?lei=1&top=5&imgwidth=100&imgheight=100")
        Assert.Contains("function js_shop_imgpx", js)
        Assert.Contains("document.write(", js)
        Assert.Contains("蓝牙耳机", js)
        Assert.Contains("shop_text.aspx?cp_id=1", js)
    End Sub

    <Fact>
    Public Sub AlipayReturnAndNotifyAnswerUnverifiedAndChangeNoOrder()
        Dim b = site.Visitor(), addr = "地址" & Guid.NewGuid().ToString("N")
        b.Get("Shop_Goods.aspx?cp_id=3")
        Dim ok = b.Field("add_dd_ok")
        ' A guest orders product 3 from the single-product order page. The submit control is an
        ' image button, so its name is posted with .x and .y.
        Assert.Contains("订单提交成功", b.Post("Shop_Goods.aspx?cp_id=3", New Dictionary(Of String, String) From {{b.Field("dd_xm"), "未登陆用户"}, {b.Field("userxx8"), "1"}, {b.Field("dd_dh"), "13800000000"}, {b.Field("dd_dz"), addr}, {ok & ".x", "1"}, {ok & ".y", "1"}}))
        ' The order's payment columns are read now so that they can be compared after the return
        ' and notify calls.
        Dim before = Assert.Single(site.Rows("select dd_uid,dd_zhifu,dd_fkfs,dd_Platform_uid from wn_cp_dd where dd_dz='" & addr & "'"))
        Dim no = before("dd_uid").ToString()
        ' A return call with sign=x must fail verification.
        Assert.Contains("验证失败", b.Get("Platform_zhifubao/return_url.aspx?out_trade_no=" & no & "&trade_status=TRADE_FINISHED&price=209&notify_id=1&sign=x"))
        ' The notify call is posted with a plain HttpClient, so it carries no browser cookies. It
        ' must also answer fail.
        Dim notify = New HttpClient().PostAsync(site.BaseUrl & "Platform_zhifubao/notify_url.aspx", New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"out_trade_no", no}, {"trade_no", "2026T1"}, {"trade_status", "TRADE_FINISHED"}, {"notify_id", "1"}, {"sign", "x"}})).Result.Content.ReadAsStringAsync().Result
        Assert.Equal("fail", notify)
        ' The payment columns of the single order row must equal those read before the two calls.
        Assert.Equal(before, Assert.Single(site.Rows("select dd_uid,dd_zhifu,dd_fkfs,dd_Platform_uid from wn_cp_dd where dd_dz='" & addr & "'")))
    End Sub
End Class
