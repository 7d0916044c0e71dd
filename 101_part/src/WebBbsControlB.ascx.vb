' Builds the HTML list of one forum board's posts and that board's header figures when the control
' loads. Page_Load reads the board id from the query string and fetches one page of posts, pinned
' posts first and then newest. For each post it looks up the author's image, reply count and
' newest reply, then appends a table row to bbs_textdate. It also fills the pager label from the
' total post count, and fills the public fields with the board's logo, name, counts, moderators
' and posting cooldown.
Imports System.Data

Partial Public Class web_ascx_WebBbsControlB
    Inherits System.Web.UI.UserControl
    Protected WithEvents web_page As System.Web.UI.WebControls.Label
    Public ubb As New functionubb ' functionubb调用
    Dim bbs_texttb As DataTable '定义数据表
    Dim bbs_lei_tb As DataTable
    ''' <summary>
    ''' Starts as Nothing and grows by one outer table row per post, because the loop concatenates
    ''' onto it.
    ''' </summary>
    Public bbs_textdate As String '帖子显示出来的字符串
    Public page_ye As String '分页
    Public bbs_leiimg As String '论坛logo图片
    Public bbs_leiname As String '论坛名称
    Public bbs_textcount As String '帖子数量
    Public bbs_replycount As String '回复数量
    Public bbs_leimanage As String '论坛版主
    Public bbs_addtexttime As String '发帖冷却时间

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bb As String = "bbs_text_id,bbs_text_user_uid,bbs_text_title,bbs_text_catgory,bbs_text_color,bbs_text_time,bbs_text_click,bbs_text_top,bbs_text_essence"
        ' Val turns a missing or non-numeric id into 0, and "7x" into 7. The clause starts with
        ' "and" so it can be appended after an existing WHERE condition.
        Dim sqlstr_tiaojian As String = "and bbs_text_lei_uid=" & Val(ubb.query_string("bbs_category_id")) & ""
        Dim sqlstr_order As String = "order by bbs_text_top desc,bbs_text_id desc" '设置排序
        ' Held as a String but used in arithmetic below, where VB converts it to the number 35.
        Dim ye_int As String = 35 ' 计算每页显示多少数据时使用
        bbs_texttb = ubb.tables(ubb.sql_page(ye_int, bb, "wn_bbs_text", "bbs_text_id", ubb.query_string("page_ye"), sqlstr_tiaojian, sqlstr_order, 1))
        ' The always-true "bbs_text_id>0" gives the shared "and" condition a WHERE to attach to,
        ' so this total covers the same posts as the paged query.
        Dim bbs_textint As Integer = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_id>0" & sqlstr_tiaojian) ' 和查找条件相同
        ' Page count is a ceiling division. 70 posts give (70+35-1)\35 = 2 pages, 71 posts give
        ' 105\35 = 3, and 0 posts give 0.
        web_page.Text = ubb.web_page(bbs_textint, ((bbs_textint + ye_int) - 1) \ ye_int) '把翻页部分放到页面显示出来
        Dim x_int As Integer = 0
        Do While x_int <= (bbs_texttb.Rows.Count - 1)
            Dim bbs_text_id As String = bbs_texttb.Rows(x_int).Item("bbs_text_id") '标题ID
            Dim bbs_text_user_uid As String = bbs_texttb.Rows(x_int).Item("bbs_text_user_uid") '标题作者
            ' The image path is the site URL, then the file_editorfile/ folder, then the author's
            ' stored user_img. Quotes in the uid are doubled so the literal stays intact.
            Dim bbs_text_user_img As String = ubb.url() & "file_editorfile/" & ubb.tables("select top 1 user_img from wn_user where user_uid='" & Replace(bbs_text_user_uid, "'", "''") & "'").Rows(0).Item("user_img") ' 标题作者图像
            Dim bbs_text_color As String = bbs_texttb.Rows(x_int).Item("bbs_text_color") '标题颜色
            Dim bbs_text_time As String = bbs_texttb.Rows(x_int).Item("bbs_text_time") '标题时间
            Dim bbs_text_click As String = bbs_texttb.Rows(x_int).Item("bbs_text_click") '标题查看
            Dim bbs_reply_int As String = ubb.scalar("select count(*) from wn_bbs_reply where bbs_reply_text_id=" & bbs_text_id) '标题回复数量
            Dim bbs_reply_tb As DataTable '定义数据表
            ' Ordering by reply id descending and taking the top row yields the newest reply.
            bbs_reply_tb = ubb.tables("select top 1 bbs_reply_user_uid,bbs_reply_time from wn_bbs_reply where bbs_reply_text_id=" & bbs_text_id & " order by bbs_reply_id desc") '调取最新的一条回复
            ' The post's own author and time are the defaults, so a post with no replies shows its
            ' author as the last poster.
            Dim bbs_last_person As String = bbs_texttb.Rows(x_int).Item("bbs_text_user_uid") '发帖用户
            Dim bbs_last_time As String = bbs_texttb.Rows(x_int).Item("bbs_text_time") '发帖时间
            If bbs_reply_tb.Rows.Count > 0 Then
                bbs_last_person = bbs_reply_tb.Rows(0).Item("bbs_reply_user_uid") '最后发表用户
                bbs_last_time = bbs_reply_tb.Rows(0).Item("bbs_reply_time") '最后发布时间
            End If
            bbs_textdate = bbs_textdate & "<tr><td background=""images/img-16.GIF""><table width=""980"" border=""0"" cellspacing=""0"" cellpadding=""0""><tr>"
            Dim bbs_textdate_biaoti As String
            ' Pinned posts get a different icon and a bold title. Both branches HTML-encode the
            ' title and colour.
            If bbs_texttb.Rows(x_int).Item("bbs_text_top") = "True" Then
                bbs_textdate = bbs_textdate & "<td width=""30"" height=""42"" align=""center""><img src=""images/img-34.GIF"" /></td>"
                bbs_textdate_biaoti = "<a href=""BBS_Text.aspx?text_id=" & bbs_text_id & """ target=""_blank""><font color=""" & Server.HtmlEncode(bbs_text_color) & """><strong>" & Server.HtmlEncode(Convert.ToString(bbs_texttb.Rows(x_int).Item("bbs_text_title"))) & "</strong></font></a>"
            Else
                bbs_textdate = bbs_textdate & "<td width=""30"" height=""42"" align=""center""><img src=""images/img-17.GIF"" /></td>"
                bbs_textdate_biaoti = "<a href=""BBS_Text.aspx?text_id=" & bbs_text_id & """ target=""_blank""><font color=""" & Server.HtmlEncode(bbs_text_color) & """>" & Server.HtmlEncode(Convert.ToString(bbs_texttb.Rows(x_int).Item("bbs_text_title"))) & "</font></a>"
            End If
            ' Essence posts get a digest icon after the title, whether or not they are pinned.
            If bbs_texttb.Rows(x_int).Item("bbs_text_essence") = "True" Then       '如果标题是精华
                bbs_textdate_biaoti = bbs_textdate_biaoti & "&nbsp;&nbsp;&nbsp;<img src=""images/digest_1.gif"">"
            End If
            Dim bbs_textdate_leibiao As String = ""
            ' A non-empty category is shown in grey brackets before the title, such as [公告].
            If bbs_texttb.Rows(x_int).Item("bbs_text_catgory") <> "" Then       '如果标题分类不为空,例如[公告]、[浮躁]
                bbs_textdate_leibiao = "<font color=""#999999"">[" & Server.HtmlEncode(Convert.ToString(bbs_texttb.Rows(x_int).Item("bbs_text_catgory"))) & "]</font> "
            End If
            bbs_textdate = bbs_textdate & "<td class=""string_14"">" & bbs_textdate_leibiao & bbs_textdate_biaoti & "</td>"
            ' Each row's inner table has these cells in order: status icon, title, 25px avatar,
            ' author and post time, replies above views, and last poster and time.
            bbs_textdate = bbs_textdate & "<td width=""30"" align=""center"" class=""string_12"" style=""line-height:16px;""><span class=""string_12"" style=""line-height:16px;""><span class=""string_12_6595f7""><img src=""" & Server.HtmlEncode(bbs_text_user_img) & """ width=""25"" height=""25"" /></span></span></td>"
                bbs_textdate = bbs_textdate & "<td width=""140"" class=""string_12"" style=""line-height:16px;""><span class=""string_12_6595f7"">" & Server.HtmlEncode(bbs_text_user_uid) & "</span><br /><span style=""font-size:10px;"" class=""string_12_999999"">" & bbs_text_time & "</span></td>"
                ' The reply count comes from the per-post count query, and the view count comes
                ' from the post row.
                bbs_textdate = bbs_textdate & "<td width=""100"" align=""center"" class=""string_12"">" & bbs_reply_int & "</br><span class=""string_12_999999"">" & bbs_text_click & "</span></td>"
                bbs_textdate = bbs_textdate & "<td width=""142"" align=""right"" class=""string_12"" style=""line-height:16px;""><span class=""string_12_6595f7"">" & Server.HtmlEncode(bbs_last_person) & "</span><br /><span style=""font-size:10px;"" class=""string_12_999999"">" & bbs_last_time & "</span></td></tr></table></td></tr>"
            x_int += 1
        Loop
        ' Looks up the board with the same Val-parsed id that the post queries used, and reads its
        ' fields from the first returned row.
        bbs_lei_tb = ubb.tables("select bbs_lei_name,bbs_lei_img,bbs_lei_manage,bbs_lei_time from wn_bbs_lei where bbs_lei_id=" & Val(ubb.query_string("bbs_category_id"))) '调取论坛分类表数据
        bbs_leiimg = bbs_lei_tb.Rows(0).Item("bbs_lei_img") '获取论坛logo图片
        bbs_leiname = bbs_lei_tb.Rows(0).Item("bbs_lei_name") '获取论坛名称
        ' Unlike the paged total above, this count covers every post in the board, not only the
        ' current page.
        bbs_textcount = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_lei_uid=" & Val(ubb.query_string("bbs_category_id"))) '获取帖子数量
        bbs_replycount = ubb.scalar("select count(*) from wn_bbs_reply where bbs_reply_lei_id=" & Val(ubb.query_string("bbs_category_id"))) '获取回复数量
        ' Multiple moderators are stored separated by "|". For example, "a|b" is shown as "a、b".
        bbs_leimanage = bbs_lei_tb.Rows(0).Item("bbs_lei_manage").replace("|", "、") '获取版主
        bbs_addtexttime = bbs_lei_tb.Rows(0).Item("bbs_lei_time") & " 分钟"
        ' Checked after the replace, so a board with no stored moderators shows the placeholder
        ' text "暂无版主" instead.
        If bbs_leimanage = "" Then
            bbs_leimanage = "暂无版主"
        End If
    End Sub

End Class
