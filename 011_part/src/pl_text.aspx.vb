' Code-behind for a news article's comment page. On load it optionally deletes a comment for a
' comment admin (adjusting points in wn_user), then binds the article's approved comments, newest
' first, ten per page, with staff replies wrapped in a styled box and names masked after their
' last dot. The submit handler accepts one comment per user or IP per article, blanks http links
' to listed domains, inserts it with the configured review status and credits points to the
' article author and the logged-in commenter.
Partial Class web_aspx_web_news_pl_text
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Set at the end of Page_Load to the zero-based index of the last page, e.g. 23 comments give
    ''' PageCount 3 and a value of 2.
    ''' </summary>
    Public pl_ye_count As Integer
    Public ubb As New functionubb
    Dim sql_commandtext As String
    Public aclass As String
    Public plye As String
    Public pl_ye_counts, pl_ye_counti As Integer
    Public pl_count_text As String
    ''' <summary>
    ''' Untyped and False by default; Page_Load sets it True only for a logged-in user whose session
    ''' URL matches ubb.url() and whose user_pl_admin field reads "True".
    ''' </summary>
    Public user_pladmin_object = False
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dtr As Data.DataRow
        Dim newdt As Data.DataTable
        Try

            If ubb.user_login_boolean() = True Then
                If Session("user_url") = ubb.url() Then
                    If ubb.tables("select user_pl_admin from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'").rows(0).item("user_pl_admin") = "True" Then user_pladmin_object = True
                End If
            End If

            ' Deletion needs both the query flag and admin rights, so a plain visitor sending
            ' new_pl_delete=True falls through to the normal listing.
            If ubb.query_string("new_pl_delete") = "True" And user_pladmin_object = True Then
                sql_commandtext = ""
                ' The article is found through the comment's pl_uid, while the author check on the
                ' next line uses the article named by new_id in the query string.
                If ubb.tables("select new_Author from wn_new where new_id=" & ubb.tables("select pl_uid from wn_new_pl where pl_id=" & Val(ubb.query_string("new_pl_delete_id"))).rows(0).item("pl_uid")).rows(0).item("new_Author") <> "admin" Then
                    If ubb.scalar("select count(*) from wn_user where user_uid='" & Replace(ubb.tables("select new_Author from wn_new where new_id=" & Val(ubb.query_string("new_id"))).rows(0).item("new_Author") & "", "'", "''") & "'") > 0 Then
                        ' Every statement is prefixed with ▓ so the parts join into one batch
                        ' whose first character is a separator.
                        sql_commandtext &= "▓update wn_user set user_jifen=user_jifen-" & ubb.xml_tables("web_config.xml", "pz_jifen_newx_pl") & " where user_uid='" & Replace(ubb.tables("select * from wn_new where new_id=" & ubb.tables("select pl_uid from wn_new_pl where pl_id=" & Val(ubb.query_string("new_pl_delete_id"))).rows(0).item("pl_uid")).rows(0).item("new_Author") & "", "'", "''") & "'"

                    End If
                End If
                If ubb.scalar("select count(*) from wn_user where user_uid='" & Replace(ubb.tables("select pl_user_name from wn_new_pl where pl_id=" & Val(ubb.query_string("new_pl_delete_id"))).rows(0).item("pl_user_name") & "", "'", "''") & "'") > 0 Then
                    sql_commandtext &= "▓update wn_user set user_jifen=user_jifen-" & ubb.xml_tables("web_config.xml", "pz_jifen_pl") & " where user_uid='" & Replace(ubb.tables("select * from wn_new_pl where pl_id=" & Val(ubb.query_string("new_pl_delete_id"))).rows(0).item("pl_user_name") & "", "'", "''") & "'"

                End If
                sql_commandtext &= "▓delete from wn_new_pl where pl_id=" & Val(ubb.query_string("new_pl_delete_id"))
                ' Remove(0, 1) drops that leading ▓ so the batch begins with an SQL statement; the
                ' delete always runs, even when neither point deduction was added.
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
                ' Response.Redirect ends the request by throwing ThreadAbortException, which the
                ' empty catch below swallows so it is not sent to the error page.
                Response.Redirect("web_news_pl_text.aspx?new_id=" & ubb.query_string("new_id"))
            End If
            Dim pl_ye, pl_ye_sure, pl_ye_row As Integer
            If ubb.query_string("pl_ye") = "" Then
                pl_ye = 0
            Else
                ' Implicit conversion from the query string; a non-numeric value throws and ends
                ' on the Server_Error page.
                pl_ye = ubb.query_string("pl_ye")
            End If
            newdt = New Data.DataTable
            ' Only rows whose pl_verify holds the approved marker are listed, highest pl_id first.
            newdt = ubb.tables("select pl_hf,pl_shijian,pl_nr,pl_user_name,pl_id from wn_new_pl where pl_uid=" & Val(ubb.query_string("new_id")) & " and pl_verify='已审' order by pl_id desc")
            For pl_ye_sure = 0 To newdt.Rows.Count - 1
                ' An empty reply or "&nbsp;" counts as no staff reply, so no box is drawn for it.
                If newdt.Rows(pl_ye_sure)("pl_hf") <> "" And newdt.Rows(pl_ye_sure)("pl_hf") <> "&nbsp;" Then
                    dtr = newdt.Rows(pl_ye_sure)
                    dtr("pl_hf") = "<br /><br /><div class=text_cccccc_f3f3f3><span class=string_12_FF0000_bold>管理回复：</span><br />" & newdt.Rows(pl_ye_sure)("pl_hf") & "<br /></div>"
                End If
            Next
            For pl_ye_row = 0 To newdt.Rows.Count - 1
                dtr = newdt.Rows(pl_ye_row)
                Try
                    dtr("pl_user_name") = dtr("pl_user_name").Substring(0, dtr("pl_user_name").LastIndexOf(".")) & ".*"
                Catch ex_name As Exception
                    dtr("pl_user_name") = dtr("pl_user_name")
                End Try
            Next

            ' Pages the already-edited table in memory; pl_ye picks the page, 10 rows each.
            Dim pds As New PagedDataSource
            pds.DataSource = newdt.DefaultView
            pds.AllowPaging = True
            pds.PageSize = 10
            pds.CurrentPageIndex = pl_ye
            news_pl_text.DataSource = pds
            news_pl_text.DataBind()
            pl_ye_count = pds.PageCount - 1
            ' Total count of approved comments over all pages, stored as text.
            pl_count_text = newdt.Rows.Count
        Catch ex_abort As System.Threading.ThreadAbortException
        Catch ex As Exception
            Response.Redirect(ubb.url() & "Server_Error.aspx")

        End Try
    End Sub

    Protected Sub new_pl_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_pl_ok.Click
        ' An empty box does nothing and the page simply reposts.
        If new_pl_nr.Text <> "" Then
            Dim user_name As String
            If ubb.user_login_boolean() = False Then
                ' Anonymous visitors are recorded under the address from ubb.truthip(), so the
                ' one-per-article rule applies per address.
                user_name = ubb.truthip()
            Else
                user_name = Server.UrlDecode(Session("user_name"))
            End If
            ' Any existing row for this name and article blocks a new one, approved or not;
            ' Response.End then throws, so the review check after the If is not reached.
            If ubb.scalar("select count(*) from wn_new_pl where pl_user_name='" & Replace(user_name, "'", "''") & "' and pl_uid=" & Val(ubb.query_string("new_id"))) > 0 Then
                Response.Write("<script>alert('你已经提交过评论，请不要重复提交！谢谢你的支持');document.location.href='web_news_pl_text.aspx?new_id=" & System.Web.HttpUtility.JavaScriptStringEncode(ubb.query_string("new_id")) & "';</script>")
                Response.End()
            Else
                Dim newpl As String
                newpl = ubb.nbb(new_pl_nr.Text)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.com", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.net", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.org", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.cn", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.cc", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.info", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.mobi", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.tel", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.hk", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.biz", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.me", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.asia", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                newpl = Text.RegularExpressions.Regex.Replace(newpl, "http\:\/\/([\s\S]*?)\.tv", "外链网址被屏蔽", Text.RegularExpressions.RegexOptions.IgnoreCase)
                ' pl_verify takes the configured pz_pl_sh value, which decides whether the comment
                ' shows at once or waits for review.
                sql_commandtext = "insert into wn_new_pl(pl_uid,pl_user_name,pl_nr,pl_verify)values(" & Val(ubb.query_string("new_id")) & ",'" & Replace(user_name, "'", "''") & "','" & Replace(newpl, "'", "''") & "','" & ubb.xml_tables("web_config.xml", "pz_pl_sh") & "')"
                ' The author earns pz_jifen_newx_pl points unless the author is "admin"; the
                ' delete branch deducts the same amount.
                If ubb.tables("select new_Author from wn_new where new_id=" & Val(ubb.query_string("new_id"))).rows(0).item("new_Author") <> "admin" Then
                    sql_commandtext &= "▓update wn_user set user_jifen=user_jifen+" & ubb.xml_tables("web_config.xml", "pz_jifen_newx_pl") & " where user_uid='" & Replace(ubb.tables("select * from wn_new where new_id=" & Val(ubb.query_string("new_id"))).rows(0).item("new_Author") & "", "'", "''") & "'"
                End If
                ' For anonymous posters user_name is an address and will not equal the session
                ' name, so only logged-in commenters earn pz_jifen_pl points.
                If user_name = Server.UrlDecode(Session("user_name")) Then
                    sql_commandtext &= "▓update wn_user set user_jifen=user_jifen+" & ubb.xml_tables("web_config.xml", "pz_jifen_pl") & " where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
                End If
                ' No leading ▓ to strip here, since the batch starts with the insert.
                ubb.sql_execute(sql_commandtext)
            End If
            ' When new comments await review the user is told so by alert; otherwise they are
            ' redirected straight back to the listing.
            If ubb.xml_tables("web_config.xml", "pz_pl_sh") = "未审" Then
                Response.Write("<script>alert('评论已提交审核，请不要重复提交！谢谢你的支持');document.location.href='web_news_pl_text.aspx?new_id=" & System.Web.HttpUtility.JavaScriptStringEncode(ubb.query_string("new_id")) & "';</script>")
                Response.End()
            Else
                Response.Redirect("web_news_pl_text.aspx?new_id=" & ubb.query_string("new_id"))
            End If
        End If
    End Sub

End Class
