Imports System.Text.RegularExpressions

' Forum: boards, topics, replies, posting, search, the member's own threads.
<Collection("site")>
Public Class ForumTests
    ''' <summary>
    ''' The site under test. The tests read and seed its database through Rows and open sessions
    ''' through Visitor and Login.
    ''' </summary>
    Private ReadOnly site As SiteFixture
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' Posts the page last read through the image button ok, with the session's captcha.
    Private Shared Sub Submit(b As Browser, url As String, ok As String, fields As Dictionary(Of String, String))
        ' The field names are looked up in the page the browser last read, so the caller must Get
        ' or post the form before calling this. The image button is sent as its .x and .y click
        ' coordinates, which is how an image submit marks itself as the one pressed. The captcha
        ' entry is set here and replaces any captcha value the caller passed in.
        Dim okName = b.Field(ok)
        fields(b.Field("bbs_captcha")) = b.Captcha()
        fields(okName & ".x") = "1" : fields(okName & ".y") = "1"
        b.Post(url, fields)
    End Sub

    <Fact>
    Public Sub HomeListsTheBoards()
        Dim html = site.Visitor().Get("BBS_Panel.aspx")
        Assert.Contains("综合讨论", html)
        Assert.Contains("BBS_Tables.aspx?bbs_category_id=1", html)
    End Sub

    <Fact>
    Public Sub BoardListsItsTopics()
        Dim html = site.Visitor().Get("BBS_Tables.aspx?bbs_category_id=1")
        Assert.Contains("欢迎来到本站论坛", html)
        Assert.Contains("BBS_Text.aspx?text_id=1", html)
        Assert.Contains("BBS_Publish.aspx?bbs_category_id=1", html)
    End Sub

    <Fact>
    Public Sub TopicShowsRepliesAndTakesAMembersReply()
        ' The second Submit posts the page the first one returned (b.Html) rather than a fresh
        ' Get. The GUID in the reply text lets Assert.Single count only this run's row, with topic
        ' 1, board 1 and user test.
        Dim b = site.Login("test", "test123"), url = "BBS_Text.aspx?text_id=1", text = "回复" & Guid.NewGuid().ToString("N")
        Assert.Contains("欢迎欢迎！", b.Get(url))
        Submit(b, url, "bbs_reply_ok", New Dictionary(Of String, String) From {{b.Field("bbs_reply_nr"), ""}})
        Assert.Contains("回复内容不能为空", b.Html)
        Submit(b, url, "bbs_reply_ok", New Dictionary(Of String, String) From {{b.Field("bbs_reply_nr"), text}})
        Assert.Contains(text, b.Html)
        Assert.Single(site.Rows("select * from wn_bbs_reply where bbs_reply_text='" & text & "' and bbs_reply_text_id=1 and bbs_reply_lei_id=1 and bbs_reply_user_uid='test'"))
    End Sub

    <Fact>
    Public Sub MemberPostsATopic()
        ' A GUID makes the title unique, so the single-row check holds even though earlier runs
        ' and other tests leave topics in the same table.
        Dim b = site.Login("test", "test123"), url = "BBS_Publish.aspx?bbs_category_id=1", title = "新主题" & Guid.NewGuid().ToString("N")
        b.Get(url)
        Submit(b, url, "bbs_text_ok", New Dictionary(Of String, String) From {{b.Field("bbs_text_title"), title}, {b.Field("bbs_text_nr"), "主题正文"}})
        Assert.Contains(title, b.Html)
        Assert.Single(site.Rows("select * from wn_bbs_text where bbs_text_title='" & title & "' and bbs_text_lei_uid=1 and bbs_text_user_uid='test'"))
    End Sub

    ''' <summary>
    ''' The query is escaped because it is Chinese text placed in a URL. It must find the seeded
    ''' welcome topic, id 1, by words in that topic.
    ''' </summary>
    <Fact>
    Public Sub SearchFindsATopicByItsText()
        Dim html = site.Visitor().Get("BBS_Select.aspx?sou=" & Uri.EscapeDataString("第一个主题"))
        Assert.Contains("欢迎来到本站论坛", html)
        Assert.Contains("BBS_Text.aspx?text_id=1", html)
    End Sub

    <Fact>
    Public Sub MemberListsOwnTopicsAndRepliesAndDeletesATopic()
        Dim title = "我的主题" & Guid.NewGuid().ToString("N")
        ' The topic and its reply are seeded directly rather than through the forum pages. The id
        ' is read back by the unique title, and the reply points at that id, so the delete below
        ' can be checked on both tables.
        site.Rows("insert into wn_bbs_text (bbs_text_lei_uid,bbs_text_user_uid,bbs_text_title,bbs_text_time) values (1,'test','" & title & "','2026-01-01 00:00:00')")
        Dim id = site.Rows("select bbs_text_id from wn_bbs_text where bbs_text_title='" & title & "'")(0)("bbs_text_id")
        site.Rows("insert into wn_bbs_reply (bbs_reply_lei_id,bbs_reply_text_id,bbs_reply_user_uid,bbs_reply_text,bbs_reply_time) values (1," & id & ",'test','x','2026-01-01 00:00:00')")
        Dim b = site.Login("test", "test123")
        ' The closing quote after the id makes the match exact, so a link for text_id=12 does not
        ' satisfy a check for id 1.
        Assert.Contains("BBS_Text.aspx?text_id=" & id & """", b.Get("user/user_bbs_reply.aspx"))
        Assert.Contains(title, b.Html)
        Assert.Contains(title, b.Get("user/user_bbs_texttable.aspx"))
        ' The delete posts the ticked id with the delete button's value. Both tables must be empty
        ' for that id afterwards, which shows that deleting a topic also removes its replies.
        b.Post("user/user_bbs_texttable.aspx", New Dictionary(Of String, String) From {{"bbs_int_id", id.ToString()}, {"new_quantity_delete", "删除选中主题"}})
        Assert.DoesNotContain(title, b.Html)
        Assert.Empty(site.Rows("select * from wn_bbs_text where bbs_text_id=" & id))
        Assert.Empty(site.Rows("select * from wn_bbs_reply where bbs_reply_text_id=" & id))
    End Sub
End Class
