' Admin page for managing link entries (wn_yq) and their categories (wn_yq_lei). Page_Load binds
' the category dropdowns on the first request only. On every request it then builds a filter from
' the query string, fetches one page of links through ubb.sql_page, swaps each category id for its
' name, and binds the grid and the pager. The add, delete, recategorize and verify handlers write
' to the database and then call Page_Load directly, so the grid shows the change in the same
' request.
Partial Class qiye_admin_admin_youqing
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    ''' <summary>
    ''' Each batch handler resets this to empty, then builds one statement per selected id, each
    ''' prefixed with ▓.
    ''' </summary>
    Private sql_commandtext As String

    Public Function yq_lei_name(ByVal yq_lei_id As String) As String '用库中对应的ID值。调用函数。找出友情连接类别名称
        Dim lei_name As String
        Dim table_yq_lei_name As New DataTable
        ' Val turns the id into a number, so "3abc" gives 3 and "" gives 0; Rows(0) throws if no
        ' category row matches, so every link's yq_lei must name an existing category.
        table_yq_lei_name = ubb.tables("select yq_lei_name from wn_yq_lei where yq_lei_id=" & Val(yq_lei_id))
        lei_name = table_yq_lei_name.Rows(0)("yq_lei_name")
        Return lei_name
    End Function

    Protected Sub yq_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles yq_ok.Click
        ' Or evaluates both sides; if either field is empty, only the message is set and nothing
        ' is inserted, while the category is not checked.
        If Me.Request.Form("yq_name") = "" Or Me.Request.Form("yq_dz") = "" Then
            Me.yq_ts.Text = "有必填项没填，请修正后重试"
        Else
            ubb.sql_execute("insert into wn_yq(yq_name,yq_dz,yq_lei)" & _
                            "values('" & ubb.nbb(Me.Request.Form("yq_name")) & "','" & ubb.nbb(Me.Request.Form("yq_dz")) & "','" & Replace(Me.Request.Form("yq_lei"), "'", "''") & "')")
            ' IsPostBack is true here, so the dropdowns keep their selections and only the grid
            ' and pager are rebuilt.
            Page_Load(sender, e)
        End If
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim table_fenye As DataTable
        If IsPostBack = False Then
            Dim yq_lei_table As New DataTable
            yq_lei_table = ubb.tables("select yq_lei_name,yq_lei_id from wn_yq_lei")
            Me.yq_lei.DataSource = yq_lei_table : Me.yq_lei.DataTextField = "yq_lei_name" : Me.yq_lei.DataValueField = "yq_lei_id" : Me.yq_lei.DataBind()
            '-------------------------------------------------------
            Me.yq_quantity_lei.DataSource = yq_lei_table : Me.yq_quantity_lei.DataTextField = "yq_lei_name" : Me.yq_quantity_lei.DataValueField = "yq_lei_id" : Me.yq_quantity_lei.DataBind()
        End If
        '-----------------------------------------------------分页设置(开始)
        Dim i As Integer
        Dim count_yq As Integer
        Dim page_style, field, where_sql, order_sql As String

        ' Filter fragments start with "and" because they are appended after a fixed condition in
        ' the count query below.
        field = "yq_id,yq_name,yq_lei,yq_dz,yq_verify" : where_sql = "" : order_sql = "order by yq_id desc"
        ' The page size is the pz_bt value of the first wn_pz row, and the page-count division
        ' below reuses it.
        page_style = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        If ubb.query_string("select_user_lei") <> "" Then where_sql = "and yq_lei=" & Val(ubb.query_string("select_user_lei")) & ""
        ' The column filter applies only when select_user_item exactly matches one of the five
        ' names in field; since where_sql is assigned rather than appended, it replaces any
        ' category filter.
        If ubb.query_string("select_user_item") <> "" And Array.IndexOf(field.Split(","c), ubb.query_string("select_user_item")) >= 0 Then where_sql = "and " & ubb.query_string("select_user_item") & " like '%" & Replace(ubb.query_string("select_user_sing"), "'", "''") & "%'"
        Dim page_ye As String = ubb.query_string("page_ye")
        ' Reduces the page number to a whole number: "2.7" becomes "2" and "x" becomes "0".
        If page_ye <> "" Then page_ye = CStr(Fix(Val(page_ye)))
        table_fenye = ubb.tables(ubb.sql_page(page_style, field, "wn_yq", "yq_id", page_ye, where_sql, order_sql, 1))
        '------------------------------------------------------分页设置(结束)
        For i = 0 To table_fenye.Rows.Count - 1
            ' The category column is overwritten in the DataTable, so the grid shows names, not
            ' ids.
            table_fenye.Rows(i)("yq_lei") = "" & yq_lei_name((table_fenye.Rows(i)("yq_lei"))) & ""
        Next
        Me.data_yq.DataSource = table_fenye
        Me.data_yq.DataBind()
        count_yq = ubb.scalar("select count(*) from wn_yq where yq_id>0" & where_sql)
        ' Ceiling division: with 23 links and a page size of 10, (23+9)\10 = 3 pages, and with no
        ' links there are 0 pages.
        web_page.Text = ubb.web_page(count_yq, (count_yq + page_style - 1) \ page_style)
    End Sub
    Protected Sub yq_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles yq_quantity_delete.Click
        If Me.Request.Form("yqspl_int_id") <> "" Then
            Me.sql_commandtext = ""
            Dim i As Integer
            ' yqspl_int_id holds the checked ids joined by commas: "5,8" builds "▓delete …
            ' yq_id=5▓delete … yq_id=8".
            For i = 0 To (Me.Request.Form("yqspl_int_id").Split(",").Length - 1)
                Me.sql_commandtext = Me.sql_commandtext & "▓delete from wn_yq where yq_id=" & Val(Me.Request.Form("yqspl_int_id").Split(",")(i))
            Next
            ' Remove(0,1) strips the leading ▓ before the whole batch goes to sql_execute as one
            ' string.
            ubb.sql_execute(Me.sql_commandtext.Remove(0, 1))
        End If
        ' The grid is reloaded even when no rows were checked.
        Page_Load(sender, e)
    End Sub
    Protected Sub yq_quantity_uplei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles yq_quantity_uplei.Click
        If Me.Request.Form("yqspl_int_id") <> "" Then
            Me.sql_commandtext = ""
            Dim i As Integer
            For i = 0 To (Me.Request.Form("yqspl_int_id").Split(",").Length - 1)
                ' Text on the dropdown gives the selected category id, and Val turns it into a
                ' number for every statement.
                Me.sql_commandtext = Me.sql_commandtext & "▓update wn_yq set yq_lei=" & Val(Me.yq_quantity_lei.Text) & " where yq_id=" & Val(Me.Request.Form("yqspl_int_id").Split(",")(i))
            Next
            ubb.sql_execute(Me.sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub yq_quantity_verify_True_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles yq_quantity_verify_true.Click
        If Me.Request.Form("yqspl_int_id") <> "" Then
            Me.sql_commandtext = ""
            Dim i As Integer
            For i = 0 To (Me.Request.Form("yqspl_int_id").Split(",").Length - 1)
                ' Verification state is stored as the text '已审'; the opposite handler writes '未审'.
                Me.sql_commandtext = Me.sql_commandtext & "▓update wn_yq set yq_verify='已审' where yq_id=" & Val(Me.Request.Form("yqspl_int_id").Split(",")(i))
            Next
            ubb.sql_execute(Me.sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub yq_quantity_verify_False_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles yq_quantity_verify_false.Click
        If Me.Request.Form("yqspl_int_id") <> "" Then
            Me.sql_commandtext = ""
            Dim i As Integer
            For i = 0 To (Me.Request.Form("yqspl_int_id").Split(",").Length - 1)
                Me.sql_commandtext = Me.sql_commandtext & "▓update wn_yq set yq_verify='未审' where yq_id=" & Val(Me.Request.Form("yqspl_int_id").Split(",")(i))
            Next
            ubb.sql_execute(Me.sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
End Class
