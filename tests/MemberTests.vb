Imports System.Text.RegularExpressions

' Member centre: registration, login, password, profile, articles, orders, goods, files, letters, red-coin top-up.
<Collection("site")>
Public Class MemberTests
    Private ReadOnly site As SiteFixture
    ''' <summary>
    ''' These bytes are posted as the uploaded file's content in the avatar and image-upload tests.
    ''' </summary>
    Private Shared ReadOnly Gif As Byte() = Convert.FromBase64String("R0lGODlhAQABAIAAAAAAAP///yH5BAEAAAAALAAAAAABAAEAAAIBRAA7")
    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ' The posted name of the control with this id on the page last read (ids inside a user control get its prefix).
    Private Shared Function Name(b As Browser, id As String) As String
        ' The regex finds name="..." whose value is the id, optionally preceded by one segment
        ' ending in $, so uc$user_uid matches id user_uid. A two-segment prefix like a$b$user_uid
        ' does not match. With no match, the bare id is returned, which covers controls posted
        ' under their own id.
        Dim m = Regex.Match(b.Html, "name=""((?:[^""$]*\$)?" & id & ")""")
        Return If(m.Success, m.Groups(1).Value, id)
    End Function

    ' Posts the page last read with fields keyed by control id; image is the id of the image button clicked.
    Private Shared Function Send(b As Browser, url As String, fields As Dictionary(Of String, String), Optional image As String = Nothing) As String
        ' Keys starting with "__", such as __EVENTTARGET, are page fields and pass through
        ' unchanged. Every other key is mapped through Name. ToDictionary throws if two keys map
        ' to the same posted name.
        Dim form = fields.ToDictionary(Function(kv) If(kv.Key.StartsWith("__"), kv.Key, Name(b, kv.Key)), Function(kv) kv.Value)
        If image IsNot Nothing Then
            ' Clicking an image button is posted as the control's name plus .x and .y coordinates.
            ' Any value counts, so 1 is used.
            form(Name(b, image) & ".x") = "1"
            form(Name(b, image) & ".y") = "1"
        End If
        Return b.Post(url, form)
    End Function

    ' Registers a new member (password pass12345, answer ans) through the form; returns its name.
    Private Function Register(b As Browser, Optional uid As String = Nothing) As String
        ' The default name is "m" plus ten hex characters from a Guid, so it is eleven characters
        ' long and unique per call.
        uid = If(uid, "m" & Guid.NewGuid().ToString("N").Substring(0, 10))
        b.Get("UserRegister.aspx")
        ' The captcha belongs to the registration page just loaded, so it is read after the Get
        ' and before the post.
        Dim captcha = b.Captcha()
        Send(b, "UserRegister.aspx", New Dictionary(Of String, String) From {{"user_uid", uid}, {"user_mima", "pass12345"}, {"user_mima2", "pass12345"}, {"user_mimats", "提示"}, {"user_mimada", "ans"},
            {"user_mial", uid & "@example.com"}, {"user_name", "会员" & uid}, {"user_sec", "女"}, {"user_captcha", captcha}}, "add_user_ok")
        Return uid
    End Function

    ''' <summary>
    ''' The member is registered through one visitor. The browser returned by site.Login holds the
    ''' logged-in session that the tests post with.
    ''' </summary>
    Private Function NewMember() As (Uid As String, B As Browser)
        Dim uid = Register(site.Visitor())
        Return (uid, site.Login(uid, "pass12345"))
    End Function

    <Fact>
    Public Sub RegisterAndRefuseATakenNameOrAnEmptyField()
        Dim b = site.Visitor()
        Dim uid = Register(b)
        Assert.Contains("注册成功", b.Html)
        Assert.Equal("女", CStr(site.Rows("select user_sec from wn_user where user_uid='" & uid & "'")(0)("user_sec")))
        ' A second registration with the same name must be refused. Inserting a space at index 3
        ' (for example m12 3abc...) must be refused with the same message.
        Register(b, uid)
        Assert.Contains("用户名已经被占用", b.Html)
        Register(b, uid.Insert(3, " "))
        Assert.Contains("用户名已经被占用", b.Html)
        b.Get("UserRegister.aspx")
        ' Only the name, both passwords and the captcha are posted. The page must report a missing
        ' required field, and no row may exist for the name with x appended.
        Send(b, "UserRegister.aspx", New Dictionary(Of String, String) From {{"user_uid", uid & "x"}, {"user_mima", "pass12345"}, {"user_mima2", "pass12345"}, {"user_captcha", b.Captcha()}}, "add_user_ok")
        Assert.Contains("有必要项未填", b.Html)
        Assert.Empty(site.Rows("select user_id from wn_user where user_uid='" & uid & "x'"))
    End Sub

    <Fact>
    Public Sub LogInAndOut()
        Dim b = site.Login("test", "test123")
        Assert.Contains("欢迎您，test", b.Get("user/index.aspx"))
        Assert.Contains("欢迎您，<b>test</b>", b.Get("web_aspx/web_user_login.aspx"))
        ' Logout is a postback raised by LinkButton1. It is posted directly rather than through
        ' Send, so the target is not mapped to a prefixed name.
        Assert.Contains("你已经成功安全退出", b.Post("web_aspx/web_user_login.aspx", New Dictionary(Of String, String) From {{"__EVENTTARGET", "LinkButton1"}}))
        Assert.Contains("你还没登陆", b.Get("user/index.aspx"))
        ' With a wrong password, the browser returned by Login holds the refusal page in Html.
        Assert.Contains("用户名或密码不正确", site.Login("test", "wrong").Html)
    End Sub

    <Fact>
    Public Sub ChangePassword()
        Dim m = NewMember()
        m.B.Get("user/user_up_password.aspx")
        ' The wrong current password is tried first. After the successful change, pass12345 would
        ' no longer be the current password, so the order of these posts matters.
        Assert.Contains("修改失败", Send(m.B, "user/user_up_password.aspx", New Dictionary(Of String, String) From {{"user_mima", "bad"}, {"user_newmima", "newpass99"}, {"user_newmima2", "newpass99"}, {"up_mima_ok", "修改密码"}}))
        Assert.Contains("密码修改成功", Send(m.B, "user/user_up_password.aspx", New Dictionary(Of String, String) From {{"user_mima", "pass12345"}, {"user_newmima", "newpass99"}, {"user_newmima2", "newpass99"}, {"up_mima_ok", "修改密码"}}))
        ' The stored column must equal the new password string exactly.
        Assert.Equal("newpass99", CStr(site.Rows("select user_mima from wn_user where user_uid='" & m.Uid & "'")(0)("user_mima")))
        Assert.Contains("欢迎您", site.Login(m.Uid, "newpass99").Get("user/index.aspx"))
        ' This reply is not checked. Logging in with the spaced password on the next line proves
        ' the change was stored with its spaces kept.
        Send(m.B, "user/user_up_password.aspx", New Dictionary(Of String, String) From {{"user_mima", "newpass99"}, {"user_newmima", "new pass 99"}, {"user_newmima2", "new pass 99"}, {"up_mima_ok", "修改密码"}})
        Assert.Contains("欢迎您", site.Login(m.Uid, "new pass 99").Get("user/index.aspx"))
    End Sub

    <Fact>
    Public Sub ChangeNameAndAvatar()
        Dim m = NewMember()
        m.B.Get("user/user_up_name.aspx")
        Dim fields = New Dictionary(Of String, String) From {{"user_name", "新名字"}, {"user_sec", "男"}, {"user_dh", "010-1234"}, {"user_qm", "签名"}, {"up_zl_ok", "保存修改"}}
        ' PostFile sends the fields together with user_img as the file part. These field keys are
        ' not mapped through Name.
        Assert.Contains("修改成功", m.B.PostFile("user/user_up_name.aspx", fields, "user_img", "face.gif", Gif))
        Dim row = site.Rows("select user_name,user_sec,user_img from wn_user where user_uid='" & m.Uid & "'")(0)
        Assert.Equal("新名字", CStr(row("user_name")))
        Assert.Equal("男", CStr(row("user_sec")))
        ' The stored user_img value is a path relative to file_editorfile under the site folder.
        Assert.True(IO.File.Exists(IO.Path.Combine(site.Dir, "file_editorfile", row("user_img"))))
    End Sub

    <Fact>
    Public Sub RecoverAPassword()
        Dim uid = Register(site.Visitor())
        Dim b = site.Visitor()
        b.Get("User_RetakePassword.aspx")
        ' The first post raises the select_uid postback by setting __EVENTTARGET to its mapped
        ' name. The reply must show the hint 提示 set at registration.
        Assert.Contains("密码提示：提示", Send(b, "User_RetakePassword.aspx", New Dictionary(Of String, String) From {{"__EVENTTARGET", Name(b, "select_uid")}, {"select_uid", uid}}))
        ' A wrong answer with the right mail address must be refused before the correct answer is
        ' tried.
        Assert.Contains("输入的资料与注册时的不一致", Send(b, "User_RetakePassword.aspx", New Dictionary(Of String, String) From {{"select_uid", uid}, {"select_mimada", "wrong"}, {"select_email", uid & "@example.com"}}, "web_user_select_ok"))
        Assert.Contains("密码找回成功", Send(b, "User_RetakePassword.aspx", New Dictionary(Of String, String) From {{"select_uid", uid}, {"select_mimada", "ans"}, {"select_email", uid & "@example.com"}}, "web_user_select_ok"))
        Assert.Contains("To: " & uid & "@example.com", site.Mails()) ' the recovery mail goes to the member's address
    End Sub

    <Fact>
    Public Sub AddEditAndListOwnArticles()
        Dim m = NewMember()
        m.B.Get("user/user_add_news.aspx")
        ' The category drop-down's postback with value 2 is posted before the article itself, and
        ' the article post repeats add_new_lei=2.
        m.B.Post("user/user_add_news.aspx", New Dictionary(Of String, String) From {{"__EVENTTARGET", "add_new_lei"}, {"add_new_lei", "2"}})
        Dim title = "会员文章" & m.Uid
        ' The captcha is read from the page returned by the category postback, which is the page
        ' this post comes from.
        Assert.Contains("成功添加一篇文章", m.B.Post("user/user_add_news.aspx", New Dictionary(Of String, String) From {{"add_new_lei", "2"}, {"add_new_bt", title}, {"add_new_nr", "正文"}, {"add_new_browse_jifen", "0"}, {"add_new_captcha", m.B.Captcha()}, {"add_new_ok", "发表文章"}}))
        ' The article is found through new_Author, which holds the member's name. A member's new
        ' article is stored as 未审.
        Dim row = site.Rows("select new_id,new_verify from wn_new where new_Author='" & m.Uid & "'")(0)
        Assert.Equal("未审", CStr(row("new_verify")))
        Assert.Contains(title, m.B.Get("user/user_news.aspx"))
        ' The edit page is loaded first so the following post comes from it.
        m.B.Get("user/user_up_news.aspx?update_id=" & row("new_id"))
        m.B.Post("user/user_up_news.aspx?update_id=" & row("new_id"), New Dictionary(Of String, String) From {{"up_new_lei", "2"}, {"update_new_bt", title & "改"}, {"update_new_nr", "新正文"}, {"up_new_browse_jifen", "0"}, {"update_new_ok", "保存修改"}})
        Assert.Contains(title & "改", m.B.Html)
        Assert.Equal("新正文", CStr(site.Rows("select new_nr from wn_new where new_id=" & row("new_id"))(0)("new_nr")))
    End Sub

    ' Seeded orders: 20260101120000001 is test's, 20260101120000002 a guest's.
    <Fact>
    Public Sub SeeOwnOrdersAndOneOrdersText()
        Dim b = site.Login("test", "test123")
        Dim own = site.Rows("select dd_id from wn_cp_dd where dd_uid='20260101120000001'")(0)("dd_id")
        Dim other = site.Rows("select dd_id from wn_cp_dd where dd_uid='20260101120000002'")(0)("dd_id")
        Dim list = b.Get("user/user_dindan.aspx")
        ' The closing quote after the id keeps one id from matching a longer one, for example id 1
        ' inside dd_id=12.
        Assert.Contains("user_dindantext.aspx?dd_id=" & own & """", list)
        Assert.DoesNotContain("user_dindantext.aspx?dd_id=" & other & """", list)
        Dim text = b.Get("user/user_dindantext.aspx?dd_id=" & own)
        Assert.Contains("20260101120000001", text)
        Assert.Contains("北京市示例路1号", text)
    End Sub

    <Fact>
    Public Sub ListOwnGoods()
        Assert.Contains("十元运费券", site.Login("test", "test123").Get("user/user_mygoods.aspx"))
        ' A freshly registered member owns no goods, so the seeded item must not appear on their
        ' page.
        Assert.DoesNotContain("十元运费券", NewMember().B.Get("user/user_mygoods.aspx"))
    End Sub

    <Fact>
    Public Sub UploadAnImage()
        Dim m = NewMember()
        m.B.Get("user/user_images.aspx")
        ' The reply must show a stored file name ending in -pic.gif. Exactly one such file must
        ' exist under user/user_document/<member>/image.
        Assert.Contains("-pic.gif", m.B.PostFile("user/user_images.aspx", New Dictionary(Of String, String) From {{"add_page_ok", "上传"}}, "add_page_page", "pic.gif", Gif))
        Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(site.Dir, "user/user_document", m.Uid, "image"), "*-pic.gif"))
    End Sub

    <Fact>
    Public Sub SendAMessageAndReadOne()
        Dim m = NewMember()
        Dim subject = "来信" & m.Uid
        m.B.Get("user/user_add_email.aspx")
        ' The letter is addressed to the seeded member test.
        Assert.Contains("信件发送成功", m.B.Post("user/user_add_email.aspx", New Dictionary(Of String, String) From {{"add_email_your_name", "test"}, {"add_email_bt", subject}, {"add_email_nr", "信件正文"}, {"add_email_ok", "发送"}}))
        Assert.Contains(subject, m.B.Get("user/user_email.aspx?box=out"))
        Dim t = site.Login("test", "test123")
        ' The letter id is taken from the link in test's inbox that is followed directly by this
        ' subject. The subject is made of Chinese text and hex characters, so it is safe to use
        ' inside the pattern.
        Dim id = Regex.Match(t.Get("user/user_email.aspx"), "user_email_text.aspx\?id=(\d+)"">" & subject).Groups(1).Value
        Assert.DoesNotContain("信件正文", m.B.Get("user/user_email_text.aspx?id=" & id)) ' the sender reads only the outbox copy
        ' A visitor who is not logged in must not see the body either.
        Assert.DoesNotContain("信件正文", site.Visitor().Get("user/user_email_text.aspx?id=" & id))
        ' The sender and the anonymous visitor have both opened the letter, yet it is still 未读.
        ' Only the recipient's read on the next lines turns it into 已读, so these steps must keep
        ' this order.
        Assert.Equal("未读", CStr(site.Rows("select email_verify from wn_email where email_id=" & id)(0)("email_verify")))
        Assert.Contains("信件正文", t.Get("user/user_email_text.aspx?id=" & id))
        Assert.Equal("已读", CStr(site.Rows("select email_verify from wn_email where email_id=" & id)(0)("email_verify")))
    End Sub

    ' A moderator (user_admingrade) deletes an article of their category: its author loses the article's points.
    <Fact>
    Public Sub ModeratorDeletesAnArticleAndItsAuthorLosesThePoints()
        Dim m = NewMember(), title = "版主" & m.Uid
        ' The member is given moderator grade '2' directly in the table. The article is inserted
        ' with category '2' and author test.
        site.Rows("update wn_user set user_admingrade='2' where user_uid='" & m.Uid & "'")
        site.Rows("insert into wn_new(new_flei,new_bt,new_Author,new_nr,new_verify) values('2','" & title & "','test','x','未审')")
        Dim id = site.Rows("select new_id from wn_new where new_bt='" & title & "'")(0)("new_id").ToString()
        Dim points = Function(uid As String) CLng(site.Rows("select user_jifen from wn_user where user_uid='" & uid & "'")(0)("user_jifen"))
        ' Both members' points are read before the delete so the differences can be checked
        ' afterwards.
        Dim test = points("test"), moderator = points(m.Uid)
        Assert.Contains(title, m.B.Get("user/user_adminnews.aspx"))
        ' The checkbox value is the article id, posted together with the batch-delete button.
        m.B.Post("user/user_adminnews.aspx", New Dictionary(Of String, String) From {{"adminnews_int_id", id}, {"new_quantity_delete", "删除选中"}})
        Assert.Empty(site.Rows("select new_id from wn_new where new_id=" & id))
        ' The author test must lose exactly 5 points, and the moderator's points must not change.
        Assert.Equal(test - 5, points("test"))
        Assert.Equal(moderator, points(m.Uid))
    End Sub

    <Fact>
    Public Sub TopUpGivesTheAlipayFormAndStaysUnpaid()
        Dim m = NewMember()
        ' The numeric user_id is used rather than the login name, because the trade number must
        ' end with it.
        Dim uid = site.Rows("select user_id from wn_user where user_uid='" & m.Uid & "'")(0)("user_id")
        m.B.Get("user/user_redBchongzhi.aspx")
        Dim form = Send(m.B, "user/user_redBchongzhi.aspx", New Dictionary(Of String, String) From {{"TxtTotal_fee", "25"}, {"pay_bank", "directPay"}}, "ImageButton1")
        Assert.Contains("mapi.alipay.com/gateway.do", form)
        Assert.Contains("name=""total_fee"" value=""25""", form)
        Assert.Contains("/user/notify_url.aspx", form)
        ' Every name/value pair in the returned form is read into a dictionary, with values
        ' HTML-decoded. ToDictionary throws if a name appears twice.
        Dim fields = Regex.Matches(form, "name=""([^""]+)"" value=""([^""]*)""").ToDictionary(Function(x) x.Groups(1).Value, Function(x) Net.WebUtility.HtmlDecode(x.Groups(2).Value))
        ' The trade number must end with "-" and the user id; for user 57, that is ...-57.
        Assert.EndsWith("-" & uid, fields("out_trade_no"))
        fields("trade_status") = "TRADE_SUCCESS"
        ' The form's own fields are posted back with trade_status changed. The notify page must
        ' answer fail, and the fresh member's balance must stay 0.
        Assert.Equal("fail", m.B.Post("user/notify_url.aspx", fields))
        Assert.Equal(0.0, CDbl(site.Rows("select user_redB from wn_user where user_id=" & uid)(0)("user_redB")))
    End Sub
End Class
