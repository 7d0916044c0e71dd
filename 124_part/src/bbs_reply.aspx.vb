' Shows the logged-in user's own forum replies one page at a time and lets them delete several
' replies at once. Page_Load first sends visitors who are not logged in to the login page. It then
' fetches one page of replies filtered by the session user name, puts each reply's thread title in
' place of its text, binds the rows to the repeater and builds the page links from a total count.
' The delete handler builds one batch of delete statements, runs it, and then calls Page_Load
' again so the list shows what is left.
Partial Class user_user_bbs_reply
    Inherits System.Web.UI.Page

    Dim ubb As New functionubb
    Dim sql_commandtext As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
        new_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量回复删除操作吗？')) {return false;}")


        '===================================================================================
        Dim bbs_bbs_reply As DataTable
        Dim sql_pageSize As String
        Dim sql_column_name As String = "bbs_reply_id,bbs_reply_text_id,bbs_reply_time,bbs_reply_text"
        ' The session name is URL-decoded and its single quotes doubled so it fits inside a SQL
        ' string literal. The page query and the count both use this same filter.
        Dim sql_condition As String = "and bbs_reply_user_uid='" & Replace(Server.UrlDecode(CType(Session.Item("user_name"), String)), "'", "''") & "'"
        Dim sql_order As String = "order by bbs_reply_id desc"
        sql_pageSize = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        bbs_bbs_reply = ubb.tables(ubb.sql_page(sql_pageSize, sql_column_name, "wn_bbs_reply", "bbs_reply_id", ubb.query_string("page_ye"), sql_condition, sql_order, 2))
        For i As Integer = 0 To bbs_bbs_reply.Rows.Count - 1
            Dim row As DataRow = bbs_bbs_reply.Rows(i)
            ' Runs one lookup per row. Rows(0) assumes the parent thread still exists.
            row("bbs_reply_text") = ubb.tables("select bbs_text_title from wn_bbs_text where bbs_text_id=" & row.Item("bbs_reply_text_id")).rows(0).item("bbs_text_title")
        Next

        bbs_Repeater.DataSource = bbs_bbs_reply
        bbs_Repeater.DataBind()


        Dim rsPageCount As Integer
        rsPageCount = ubb.scalar("select count(*) from wn_bbs_reply where bbs_reply_id>0" & sql_condition)
        ' Rounds the page count up, for example 25 replies with a page size of 10 give
        ' (25+10-1)\10 = 3 pages.
        web_page.Text = ubb.web_page(rsPageCount, ((rsPageCount + sql_pageSize) - 1) \ sql_pageSize)
        '===================================================================================


    End Sub

    Protected Sub new_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_quantity_delete.Click
        If Request.Form("bbs_int_id") <> "" Then
            Dim user_condition As String = " and bbs_reply_user_uid='" & Replace(Server.UrlDecode(CType(Session.Item("user_name"), String)), "'", "''") & "'"
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("bbs_int_id").Split(",").Length - 1
                Dim reply_id As Integer
                If Integer.TryParse(Trim(Request.Form("bbs_int_id").Split(",")(i)), reply_id) Then
                    ' Each statement starts with the "▓" separator. Ids that don't parse as
                    ' integers are skipped, and the user filter limits each delete to the user's
                    ' own replies.
                    sql_commandtext = sql_commandtext & "▓delete from wn_bbs_reply where bbs_reply_id=" & reply_id & user_condition
                End If
            Next
            If sql_commandtext <> "" Then
                ' Remove(0, 1) drops the leading separator so the batch begins with a statement.
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If
        ' Runs the page load again so the repeater and page links show the list after the deletes.
        Call Page_Load(sender, e)
    End Sub
End Class
