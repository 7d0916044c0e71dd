' An admin page lists article comments page by page, shows each comment's article title in place
' of its text, and deletes comments whose article no longer exists. Three buttons read
' comma-separated comment ids from the posted field newspl_int_id. Each builds a batch of SQL
' statements joined by the ▓ character in the shared sql_commandtext field and runs it with one
' ubb.sql_execute call. Each then calls Page_Load again so the grid and pager show the change.
Imports System.Data
Imports System.Math
Imports System.Web.UI.WebControls
Partial Class parrot_admin_new_pl
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Private sql_commandtext As String
    Dim pds As New PagedDataSource

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Returning false from the confirm dialog cancels the postback, so the delete handler
        ' never runs.
        newpl_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文章评论删除操作')) {return false;}")
        Dim pagesize, fields, where, order As String
        fields = "pl_uid,pl_id,pl_nr,pl_user_name,pl_shijian,pl_verify"
        where = ""
        order = "order by pl_id desc"
        ' Page size comes from the first row of wn_pz. Rows(0) throws if that table is empty.
        pagesize = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        ' Only the exact query value "False" limits the list to unreviewed comments. Any other
        ' value lists all comments.
        If ubb.query_string("pl_verify") = "False" Then
            where = "and pl_verify ='未审'"
        End If
        Dim tables As DataTable = ubb.tables(ubb.sql_page(pagesize, fields, "wn_new_pl", "pl_id", ubb.query_string("page_ye"), where, order, 1))
        ' The loop walks backwards so that RemoveAt(i) only shifts rows already visited. Going
        ' forward would skip the row after each removal.
        For i As Integer = tables.Rows.Count - 1 To 0 Step -1
            Dim row As DataRow = tables.Rows(i)
            '查看文章ID是否存在
            If ubb.scalar("select count(*) from wn_new where new_id=" & row("pl_uid")) > 0 Then
                ' This overwrites pl_nr only in the bound DataTable, so the grid shows the article
                ' title while the stored comment stays unchanged.
                row("pl_nr") = ubb.tables("select new_bt from wn_new where new_id=" & row("pl_uid")).rows(0).item("new_bt")
            Else
                '删除不存在的ID评论
                ubb.sql_execute("delete from wn_new_pl where pl_id=" & row("pl_id"))
                ' A purged row is not replaced, so this page can show fewer than pagesize rows.
                tables.Rows.RemoveAt(i)
            End If
        Next
        admin_new_pl.DataSource = tables
        admin_new_pl.DataBind()
        Dim total_quantity As Integer = ubb.scalar("select count(*) from wn_new_pl where pl_id>0" & where)
        ' Integer ceiling division gives the page count. With 45 comments and a page size of 20,
        ' (45+19)\20 = 3 pages.
        web_page.Text = ubb.web_page(total_quantity, (total_quantity + pagesize - 1) \ pagesize)
    End Sub

    Protected Sub newpl_quantity_delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles newpl_quantity_delete.Click
        ' Only digits separated by single commas, such as "3,17,42", pass. Any other input skips
        ' all changes but still reloads the list.
        If Request.Form("newspl_int_id") <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(Request.Form("newspl_int_id"), "^\d+(,\d+)*$") Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("newspl_int_id").Split(",").Length - 1 Step 1
                ' Skipping ids with no comment row keeps the Rows(0) lookups below from failing on
                ' empty tables.
                If ubb.scalar("select count(*) from wn_new_pl where pl_id=" & Request.Form("newspl_int_id").Split(",")(i)) = 0 Then Continue For
                If ubb.tables("select new_Author from wn_new where new_id=" & ubb.tables("select pl_uid from wn_new_pl where pl_id=" & Request.Form("newspl_int_id").Split(",")(i)).rows(0).item("pl_uid")).rows(0).item("new_Author") <> "admin" Then
                    If ubb.scalar("select count(*) from wn_user where user_uid in (select new_Author from wn_new where new_id in (select pl_uid from wn_new_pl where pl_id=" & Request.Form("newspl_int_id").Split(",")(i) & "))") > 0 Then
                        ' The article author loses pz_jifen_newx_pl points only when the author is
                        ' not "admin" and has a wn_user row.
                        sql_commandtext = sql_commandtext & "▓update wn_user set user_jifen=user_jifen-" & ubb.xml_tables("web_config.xml", "pz_jifen_newx_pl") & " where user_uid in (select new_Author from wn_new where new_id in (select pl_uid from wn_new_pl where pl_id=" & Request.Form("newspl_int_id").Split(",")(i) & "))"
                    End If
                End If
                ' Both point updates come before the delete in the batch, because their subqueries
                ' read the comment row that the delete removes.
                sql_commandtext = sql_commandtext & "▓update wn_user set user_jifen=user_jifen-" & ubb.xml_tables("web_config.xml", "pz_jifen_pl") & " where user_uid in (select pl_user_name from wn_new_pl where pl_id=" & Request.Form("newspl_int_id").Split(",")(i) & ")"
                sql_commandtext = sql_commandtext & "▓delete from wn_new_pl where pl_id=" & Request.Form("newspl_int_id").Split(",")(i)
            Next
            ' Every statement is prefixed with ▓, so Remove(0, 1) drops the leading separator. It is
            ' empty when every selected comment was already gone.
            If sql_commandtext <> "" Then ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Call Page_Load(sender, e)
    End Sub

    Protected Sub newpl_quantity_verify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles newpl_quantity_verify.Click
        If Request.Form("newspl_int_id") <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(Request.Form("newspl_int_id"), "^\d+(,\d+)*$") Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("newspl_int_id").Split(",").Length - 1 Step 1
                sql_commandtext = sql_commandtext & "▓update wn_new_pl set pl_verify='已审' where pl_id=" & Request.Form("newspl_int_id").Split(",")(i)
            Next
            ' The regex guarantees at least one id, so the batch always has a leading ▓ to strip.
            ' Ids with no row simply update nothing.
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Call Page_Load(sender, e)
    End Sub

    Protected Sub newpl_quantity_notverify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles newpl_quantity_notverify.Click
        If Request.Form("newspl_int_id") <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(Request.Form("newspl_int_id"), "^\d+(,\d+)*$") Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("newspl_int_id").Split(",").Length - 1 Step 1
                sql_commandtext = sql_commandtext & "▓update wn_new_pl set pl_verify='未审' where pl_id=" & Request.Form("newspl_int_id").Split(",")(i)
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        ' Reloading rebinds the grid so the changed review state shows at once.
        Call Page_Load(sender, e)
    End Sub
End Class
