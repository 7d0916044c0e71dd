' Shows the logged-in user's own forum posts one page at a time and lets them delete checked posts
' along with their replies. Page_Load sends visitors who are not logged in to the login page,
' reads the page size from wn_pz, binds one page of the user's rows to the repeater and builds the
' pager from a count that uses the same owner filter. The delete handler builds a batch of
' statements separated by ▓ for ubb.sql_execute. It then calls Page_Load again so the list shows
' the result.
Partial Public Class user_user_bbs_texttable
    Inherits System.Web.UI.Page

    Dim ubb As New functionubb
    Dim sql_commandtext As String '定义字符串,准备接收SQL语句命令
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
        new_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量主题删除操作吗？')) {return false;}")
        Dim strPageSize As String
        Dim sql_col As String = "bbs_text_id,bbs_text_title,bbs_text_time" '要查询的列名称
        ' Single quotes in the user name are doubled so the name stays inside the SQL literal.
        Dim sql_and As String = "and bbs_text_user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'" '条件
        Dim sql_orderby As String = "order by bbs_text_id desc" '定义排序权值
        '读取分页大小设置
        strPageSize = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        bbs_Repeater.DataSource = ubb.tables(ubb.sql_page(strPageSize, sql_col, "wn_bbs_text", "bbs_text_id", ubb.query_string("page_ye"), sql_and, sql_orderby, 2))
        bbs_Repeater.DataBind()
        Dim web_count As Integer
        web_count = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_id>0" & sql_and)
        ' The page count rounds up: 25 posts with a page size of 10 gives (25+9)\10 = 3.
        web_page.Text = ubb.web_page(web_count, (web_count + strPageSize - 1) \ strPageSize)
        '分页结束
    End Sub

    Protected Sub new_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_quantity_delete.Click
        '删除复选列表内容
        If Not (Request.Form("bbs_int_id") = "") Then
            Dim count As Integer '定义整数,计列复选个数
            Dim sql_owner As String = "bbs_text_user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
            sql_commandtext = "" '将SQL语句命令重新归零,准备接收SQL语句命令
            For count = 0 To Request.Form("bbs_int_id").Split(",").Length - 1 '循环复选个数
                Dim bbs_id As Long
                ' A checked value that does not parse as a Long is skipped, so only numbers reach
                ' the SQL.
                If Long.TryParse(Request.Form("bbs_int_id").Split(",")(count), bbs_id) Then
                    ' Replies go before their post, and the subquery matches only posts this user
                    ' owns.
                    sql_commandtext = sql_commandtext & "▓delete from wn_bbs_reply where bbs_reply_text_id in (select bbs_text_id from wn_bbs_text where bbs_text_id=" & bbs_id & " and " & sql_owner & ")" '追加多条SQL语句命令
                    sql_commandtext = sql_commandtext & "▓delete from wn_bbs_text where bbs_text_id=" & bbs_id & " and " & sql_owner '追加多条SQL语句命令
                End If
            Next
            If sql_commandtext <> "" Then
                ' Remove drops the ▓ at the front of the batch.
                ubb.sql_execute(sql_commandtext.Remove(0, 1)) '执行SQL语句命令
            End If
        End If
        '删除复选列表内容结束
        Call Page_Load(sender, e) '执行加载
    End Sub
End Class
