Imports System.Data.SqlClient
Partial Class web_ascx_WebBbsControlE
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Every query, the paging SQL and the pager markup in this control go through this instance.
    ''' </summary>
    Public ubb As New functionubb
    Dim bbs_texttb, bbs_lei_tb As DataTable
    ''' <summary>
    ''' Accumulates the HTML for the thread list, one outer table row per thread, in page order.
    ''' </summary>
    Public bbs_textdate As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ziduan = "bbs_text_id,bbs_text_user_uid,bbs_text_title,bbs_text_color,bbs_text_time,bbs_text_click,bbs_text_top"
        Dim orderbyzf As String = "order by bbs_text_id desc"
        ' The "sou" value is URL-decoded, its single quotes are doubled, and it is matched as a
        ' substring of body or title. The leading "and" lets it be appended after an existing
        ' condition. An empty value gives '%%', which matches every non-null text.
        Dim wheres As String = "and (bbs_text_nr like '%" & Replace(Server.UrlDecode(ubb.query_string("sou")), "'", "''") & "%' or bbs_text_title like '%" & Replace(Server.UrlDecode(ubb.query_string("sou")), "'", "''") & "%')"
        Dim pjsl, biaojie_name, text_id, gx_date, text_color, text_click, text_time, text_uid, reply_uid, reply_time As String
        Dim reply_tb As DataTable
        ' The value is held as the string "35" and is converted to a number where it is used in
        ' arithmetic below.
        Dim page_sl As String = 35
        bbs_texttb = ubb.tables(ubb.sql_page(page_sl, ziduan, "wn_bbs_text", "bbs_text_id", ubb.query_string("page_ye"), wheres, orderbyzf, 1))
        ' The total uses the same filter as the page query, so the pager agrees with the listed
        ' rows. Page count rounds up: 70 rows gives (70+34)\35 = 2 pages, and 71 rows gives 3.
        Dim page_count As Integer = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_id>0" & wheres)
        web_page.Text = ubb.web_page(page_count, (page_count + page_sl - 1) \ page_sl)
        For i As Integer = 0 To bbs_texttb.Rows.Count - 1
            text_id = bbs_texttb.Rows(i).Item("bbs_text_id")
            text_uid = bbs_texttb.Rows(i).Item("bbs_text_user_uid")
            text_color = bbs_texttb.Rows(i).Item("bbs_text_color")
            text_time = bbs_texttb.Rows(i).Item("bbs_text_time")
            text_click = bbs_texttb.Rows(i).Item("bbs_text_click")
            ' Each thread costs two more queries: one for its reply count and one for its newest
            ' reply.
            pjsl = ubb.scalar("select count(*) from wn_bbs_reply where bbs_reply_text_id=" & text_id)
            reply_tb = ubb.tables("select top 1 bbs_reply_user_uid,bbs_reply_time from wn_bbs_reply where bbs_reply_text_id=" & text_id & " order by bbs_reply_id desc")
            ' The last-activity columns default to the thread's author and post time, so a thread
            ' with no replies still shows a name and time.
            reply_uid = bbs_texttb.Rows(i).Item("bbs_text_user_uid")
            reply_time = bbs_texttb.Rows(i).Item("bbs_text_time")
            If reply_tb.Rows.Count > 0 Then
                reply_uid = reply_tb.Rows(0).Item("bbs_reply_user_uid")
                reply_time = reply_tb.Rows(0).Item("bbs_reply_time")
            End If
            bbs_textdate += "<tr><td background=""images/img-16.GIF""><table width=""980"" border=""0"" cellspacing=""0"" cellpadding=""0""><tr>"
            ' The flag is compared as the text "True". Pinned threads get a different icon and a
            ' bold title.
            If bbs_texttb.Rows(i).Item("bbs_text_top") = "True" Then
                bbs_textdate += "<td width=""30"" height=""42"" align=""center""><img src=""images/img-34.GIF"" width=""20"" height=""24"" /></td>"
                biaojie_name = "<strong>" & Server.HtmlEncode(Convert.ToString(bbs_texttb.Rows(i).Item("bbs_text_title"))) & "</strong>"
            Else
                bbs_textdate += "<td width=""30"" height=""42"" align=""center""><img src=""images/img-17.GIF"" width=""20"" height=""24"" /></td>"
                biaojie_name = Server.HtmlEncode(Convert.ToString(bbs_texttb.Rows(i).Item("bbs_text_title")))
            End If
            bbs_textdate += "<td width=""140"" align=""center"" class=""string_12"" style=""line-height:16px;""><span class=""string_12_6595f7"">" & Server.HtmlEncode(text_uid) & "</span><br />"
            bbs_textdate += "<span style=""font-size:10px;"" class=""string_12_999999"">" & text_time & "</span></td>"
            bbs_textdate += "<td width=""568"" class=""string_14""><a href=""BBS_Text.aspx?text_id=" & Server.HtmlEncode(text_id) & """ target=""_blank""><font color=""" & Server.HtmlEncode(text_color) & """>" & biaojie_name & "</font></a></td>"
            bbs_textdate += "<td width=""142"" class=""string_12"" style=""line-height:16px;""><span class=""string_12_6595f7"">" & Server.HtmlEncode(reply_uid) & "</span><br />"
            bbs_textdate += "<span style=""font-size:10px;"" class=""string_12_999999"">" & reply_time & "</span></td>"
            ' This column shows the reply count, then the click count, separated by a slash.
            bbs_textdate += "<td width=""100"" align=""right"" class=""string_12"">" & pjsl & "<strong>&nbsp;&nbsp;/&nbsp;&nbsp;</strong><span class=""string_12_666666"">" & text_click & "</span>&nbsp;&nbsp;</td></tr></table></td></tr>"
        Next i
    End Sub
End Class
