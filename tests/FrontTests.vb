Imports System.Text.RegularExpressions

' Front site: home page, article lists and search, article page, guestbook, custom form.
<Collection("site")>
Public Class FrontTests
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' The article list of a list page: between the breadcrumb and the pager.
    Private Function List(url As String) As String
        ' The lazy pattern takes the text from the first 当前位置 breadcrumb marker to the first 当前共有
        ' pager count. If either marker is missing, the match fails and Groups(1).Value is an
        ' empty string, so Contains checks on it fail and DoesNotContain checks pass. Each call
        ' opens a fresh visitor, so no cookies from earlier requests reach the list page.
        Return Regex.Match(site.Visitor().Get(url), "当前位置([\s\S]*?)当前共有").Groups(1).Value
    End Function

    <Fact>
    Public Sub HomeListsSeededArticlesInItsBlocksAndNavLeadsToTheForum()
        ' The nav assertion matches the exact anchor markup, including the empty title and the
        ' target attribute, so any change in attribute order or spacing in the rendered link
        ' breaks it.
        Dim html = site.Visitor().Get("index.aspx")
        Assert.Contains("新闻中心第25期：示例文章标题", html)
        Assert.Contains("公司动态：示例文章", html)
        Assert.Contains("news_tables.aspx?new_lei=1", html)
        Assert.Contains("<a href=""BBS_Panel.aspx"" target=""_self"" title="""">论坛", html)
    End Sub

    <Fact>
    Public Sub CategoryListPagesToPage2()
        ' Issue 01 of category 1 must be missing from page 1 and present on page 2 (page_ye=2).
        ' This shows the list is split into pages and that issue 01 falls past the first page.
        Assert.DoesNotContain("新闻中心第01期", List("news_tables.aspx?new_lei=1"))
        Assert.Contains("新闻中心第01期", List("news_tables.aspx?new_lei=1&page_ye=2"))
    End Sub

    ' The latest-articles box: a subcategory's page lists its top category's articles; no page lists an unverified one.
    <Fact>
    Public Sub LatestBoxKeepsToTheTopCategoryAndToVerifiedArticles()
        ' The eight-character random key makes the inserted category and article titles unique.
        ' The lookups by title therefore return only this test's rows, even though the fixture is
        ' shared by the whole collection.
        Dim key = Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Each call opens a fresh visitor and cuts the text from the 最新文章 heading to the first
        ' following </ul>, which is the latest-articles box.
        Dim box = Function(url As String) Regex.Match(site.Visitor().Get(url), "最新文章([\s\S]*?)</ul>").Groups(1).Value
        ' The top category gets parent id 0 and path '/0'. The child inserted on the next line
        ' gets the top category's id as its parent and '/0/<top id>' as its path.
        site.Rows("insert into wn_new_lei(new_lei_fid,new_lei_pag,new_lei_bt) values(0,'/0','顶" & key & "')")
        Dim top = site.Rows("select new_lei_id from wn_new_lei where new_lei_bt='顶" & key & "'")(0)("new_lei_id").ToString()
        site.Rows("insert into wn_new_lei(new_lei_fid,new_lei_pag,new_lei_bt) values(" & top & ",'/0/" & top & "','子" & key & "')")
        ' Both articles are filed under the top category, not the subcategory. Only the verified
        ' one has a new_shijian value. Finding it in the subcategory page's box shows the box
        ' lists the top category's articles.
        site.Rows("insert into wn_new(new_flei,new_bt,new_nr,new_verify,new_shijian) values('" & top & "','已审" & key & "','x','已审','2000-01-01')")
        site.Rows("insert into wn_new(new_flei,new_bt,new_nr,new_verify) values('" & top & "','未审" & key & "','x','未审')")
        Dim sub_box = box("news_tables.aspx?new_lei=" & site.Rows("select new_lei_id from wn_new_lei where new_lei_bt='子" & key & "'")(0)("new_lei_id").ToString())
        Assert.Contains("已审" & key, sub_box)
        ' No seeded 新闻中心 article may appear, so the subcategory's box holds only the new top
        ' category's articles.
        Assert.DoesNotContain("新闻中心第", sub_box)
        Assert.DoesNotContain("未审" & key, box("news_tables.aspx?web_dh_sou_lei=news_tables&sou=" & Uri.EscapeDataString("第07期")))
    End Sub

    <Fact>
    Public Sub SearchFindsAnArticleByATitleWord()
        ' The search word is percent-encoded because it is non-ASCII in a query string. Issue 07
        ' must be found and issue 08 must not.
        Dim found = List("news_tables.aspx?web_dh_sou_lei=news_tables&sou=" & Uri.EscapeDataString("第07期"))
        Assert.Contains("新闻中心第07期：示例文章标题", found)
        Assert.DoesNotContain("新闻中心第08期", found)
    End Sub

    <Fact>
    Public Sub ArticlePageShowsItsBodyAndCountsARead()
        ' The lambda rereads new_paihang on each call, so the value before and after one page
        ' visit can be compared. The visit must add exactly 1.
        Dim reads = Function() CLng(site.Rows("select new_paihang from wn_new where new_id=12")(0)("new_paihang"))
        Dim before = reads()
        Assert.Contains("这是第12篇示例文章的正文。", site.Visitor().Get("news_text.aspx?new_id=12"))
        Assert.Equal(before + 1, reads())
    End Sub

    <Fact>
    Public Sub GuestbookTakesAMessage()
        Dim b = site.Visitor(), title = "留言" & Guid.NewGuid().ToString("N")
        b.Get("message.aspx")
        ' b.Field maps each control id to its posted name on the page last read, so the Get of
        ' message.aspx must come first.
        Dim fields As New Dictionary(Of String, String) From {{b.Field("ly_name"), "访客"}, {b.Field("ly_bt"), title}, {b.Field("ly_nr"), "留言内容"}, {b.Field("web_liuyan_ok"), "提交留言"}}
        ' The captcha belongs to the page just loaded, so it is read after the Get and before the
        ' post.
        fields(b.Field("add_ly_captcha")) = b.Captcha()
        Assert.Contains("提交成功", b.Post("message.aspx", fields))
        Assert.Equal("未审", CStr(site.Rows("select ly_verify from wn_ly where ly_bt='" & title & "'")(0)("ly_verify")))
        ' The guestbook post must also leave a sent mail whose text holds the message title in
        ' brackets.
        Assert.Contains("在线留言的消息[" & title & "]", site.Mails())
    End Sub

    <Fact>
    Public Sub CustomFormSubmissionIsStored()
        Dim b = site.Visitor(), name = "访客" & Guid.NewGuid().ToString("N")
        b.Get("UserForm.aspx?id=1")
        ' The custom form's inputs are posted under their plain names without a Field lookup. Only
        ' the submit button and the captcha need mapping.
        Dim fields As New Dictionary(Of String, String) From {{"form_text_0", name}, {"form_text_1", "女"}, {"form_text_2", "咨询内容"}, {b.Field("web_form_ok"), "提交"}}
        fields(b.Field("from_captcha")) = b.Captcha()
        Assert.Contains("提交成功", b.Post("UserForm.aspx?id=1", fields))
        ' The stored submission joins the answers with "|" and ends with one, for example
        ' name|女|咨询内容|. LIKE name% finds this test's row.
        Assert.Equal(name & "|女|咨询内容|", CStr(site.Rows("select form_text_text from wn_form_text where form_text_uid=1 and form_text_text like '" & name & "%'")(0)("form_text_text")))
    End Sub
End Class
