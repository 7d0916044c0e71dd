' Runs an admin product list page. Page_Load reads search, category and sort values from the query
' string, builds a WHERE fragment and an ORDER BY clause, and binds one page of wn_cp rows plus
' the pager; on the first request it also fills the category and brand dropdowns. Each batch
' button reads the comma-separated product ids posted as cp_int_id and turns each one into a
' number with sql_id. It writes one statement per id into sql_commandtext, each statement preceded
' by a ▓ separator, and hands the batch to ubb.sql_execute. The data-changing handlers then call
' Page_Load again, because ASP.NET raises Load before the click event, so the grid was already
' bound to the old data.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.Mail

Partial Class qiye_admin_admin_changpin
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper for every query, scalar count, batch execute, query-string read and pager
    ''' render on this page.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Working buffer for the ▓-separated batch; every batch handler resets it to "" before
    ''' appending.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' url_string carries the current search filters, URL-encoded; Print holds the script that only
    ''' the print handler sets. Both are public, so the page markup can read them.
    ''' </summary>
    Public Print, url_string As String

    ''' <summary>
    ''' Parses with Long.TryParse and returns the number's own text, or "0" when parsing fails. So
    ''' "12" gives "12", "abc" gives "0", and " 7" gives "7", because surrounding whitespace is
    ''' allowed by default.
    ''' </summary>
    Private Function sql_id(ByVal value As String) As String
        Dim id As Long
        If Long.TryParse(value, id) Then
            Return id.ToString()
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function sql_text(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Accepts a value only if every character is a letter, a digit or an underscore. Otherwise, or
    ''' when the value is empty, it returns "". Char.IsLetterOrDigit also accepts non-Latin letters.
    ''' </summary>
    Private Function sql_name(ByVal value As String) As String
        If value = "" Then Return ""
        For Each ch As Char In value
            If Not (Char.IsLetterOrDigit(ch) Or ch = "_"c) Then Return ""
        Next
        Return value
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        cp_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量商品删除操作')) {return false;}")

        ' Rebuilds the three filter parameters so that links built from url_string keep the
        ' current search.
        url_string = "sou=" & Server.UrlEncode(ubb.query_string("sou")) & "&sou_flei=" & Server.UrlEncode(ubb.query_string("sou_flei")) & "&sou_zlei=" & Server.UrlEncode(ubb.query_string("sou_zlei"))
        Dim sql_where As String = ""
        '**************分页时候********开始数据连接处**************
        If ubb.query_string("sou") <> "" Then
            ' The search text is matched as a substring of either cp_name or cp_hh. Each fragment
            ' starts with "and" so it can follow a base condition such as the "cp_id>0" in the
            ' count query below.
            sql_where += "and (cp_name like '%" + sql_text(ubb.query_string("sou")) + "%' or cp_hh like '%" + sql_text(ubb.query_string("sou")) + "%') "
        End If
        If ubb.query_string("sou_flei") <> "" Then
            sql_where += "and cp_flei='" + sql_text(ubb.query_string("sou_flei")) + "'"
        End If
        If ubb.query_string("sou_zlei") <> "" Then
            sql_where += "and cp_zlei='" + sql_text(ubb.query_string("sou_zlei")) + "'"
        End If

        Dim sql_order_by As String = ""
        ' sou_px is used as a sort column only if sql_name accepts it. "cp_jg" gives "order by
        ' cp_jg desc,cp_id desc", while "cp_jg desc" contains a space and falls back to "order by
        ' cp_id desc". cp_id as the second key orders ties.
        If sql_name(ubb.query_string("sou_px")) <> "" Then
            sql_order_by = "order by " + sql_name(ubb.query_string("sou_px")) + " desc,cp_id desc"
        Else
            sql_order_by = "order by cp_id desc"
        End If
        '*********调取单页数
        Dim pages As String = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt") '设置分页 每页记录数

        ' Columns the paged query returns; the grid's bindings read these names.
        Dim sql_page_lname As String = ""
        '设置分页 字段记录名称
        sql_page_lname = "cp_id,cp_image,cp_name,cp_jg,cp_tj,cp_tjjg,cp_zt,cp_newzt,cp_goodzt,cp_hotzt,cp_vipdz,cp_verify"
        ' ubb.sql_page receives the page size, column list, table, key column, requested page from
        ' page_ye, filter and ordering. ubb.tables then runs the resulting query.
        data_cp.DataSource = ubb.tables(ubb.sql_page(pages, sql_page_lname, "wn_cp", "cp_id", ubb.query_string("page_ye"), sql_where, sql_order_by, 1))
        data_cp.DataBind()
        ' The count uses the same sql_where as the grid, so the pager covers exactly the filtered
        ' rows.
        Dim record_quantity As Integer = ubb.scalar("select count(*) from wn_cp where cp_id>0" & sql_where)
        ' The page count is a ceiling division, with the page-size text converted to a number. For
        ' example, 45 records at "20" per page gives (45+19)\20 = 3.
        web_page.Text = ubb.web_page(record_quantity, ((record_quantity + pages - 1) \ pages))
        ' The dropdowns are built only on the first request, so a postback keeps the user's
        ' choices instead of rebinding over them.
        If Not IsPostBack Then
            cp_quantity_lei.DataSource = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=0 order by cp_lei_id asc")
            cp_quantity_lei.DataTextField = "cp_lei_bt"
            cp_quantity_lei.DataValueField = "cp_lei_id"
            cp_quantity_lei.DataBind()
            ' The placeholder's value "-1" is the value the update handlers check for; the
            ' disabled attribute keeps it from being picked in the browser.
            cp_quantity_lei.Items.Insert(0, New ListItem("请选择分类", "-1"))
            cp_quantity_lei.Items(0).Attributes.Add("disabled", "disabled")

            cp_pp_quantity_lei.DataSource = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=0 order by cp_pp_lei_id asc")
            cp_pp_quantity_lei.DataTextField = "cp_pp_lei_bt"
            cp_pp_quantity_lei.DataValueField = "cp_pp_lei_id"
            cp_pp_quantity_lei.DataBind()
            cp_pp_quantity_lei.Items.Insert(0, New ListItem("请选择品牌分类", "-1"))
            cp_pp_quantity_lei.Items(0).Attributes.Add("disabled", "disabled")

            ' The same top-level category query as above, bound this time to the search dropdown.
            Dim cp_flei_table As New DataTable
            cp_flei_table = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=0 order by cp_lei_id asc")
            '绑定父类分类
            cp_sou_lei.DataSource = cp_flei_table
            cp_sou_lei.DataTextField = "cp_lei_bt"
            cp_sou_lei.DataValueField = "cp_lei_id"
            cp_sou_lei.DataBind()

            ' The active parent filter's title is appended as a final item, or "显示所有分类" when there
            ' is no filter. That item is selected and its value set to "", so the dropdown shows
            ' the current filter and choosing it means no filter.
            If ubb.query_string("sou_flei") <> "" Then
                Dim sou_flei_bt_table As New DataTable
                sou_flei_bt_table = ubb.tables("select cp_lei_bt from wn_cp_lei where cp_lei_id=" + sql_id(ubb.query_string("sou_flei")))
                cp_sou_lei.Items.Add(sou_flei_bt_table.Rows(0).Item("cp_lei_bt"))
            Else
                cp_sou_lei.Items.Add("显示所有分类")
            End If
            cp_sou_lei.SelectedIndex = cp_sou_lei.Items.Count - 1
            cp_sou_lei.Items(cp_sou_lei.Items.Count - 1).Value = ""
            cp_flei_table.Dispose()

            '绑定子类分类
            If ubb.query_string("sou_flei") <> "" Then
                Dim cp_zlei_table As New DataTable
                cp_zlei_table = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=" + sql_id(ubb.query_string("sou_flei")))
                cp_sou_zlei.DataSource = cp_zlei_table
                cp_sou_zlei.DataTextField = "cp_lei_bt"
                cp_sou_zlei.DataValueField = "cp_lei_id"
                cp_sou_zlei.DataBind()

                If ubb.query_string("sou_zlei") <> "" Then
                    Dim sou_zlei_bt_table As New DataTable
                    sou_zlei_bt_table = ubb.tables("select cp_lei_bt from wn_cp_lei where cp_lei_id=" + sql_id(ubb.query_string("sou_zlei")))
                    cp_sou_zlei.Items.Add(sou_zlei_bt_table.Rows(0).Item("cp_lei_bt"))
                Else
                    cp_sou_zlei.Items.Add("显示所有分类")
                End If
                cp_sou_zlei.SelectedIndex = cp_sou_zlei.Items.Count - 1
                cp_sou_zlei.Items(cp_sou_zlei.Items.Count - 1).Value = ""
                ' The sub-category dropdown is hidden when the parent has no children, leaving
                ' only the trailing item.
                If cp_zlei_table.Rows.Count > 0 Then
                    cp_sou_zlei.Visible = True
                Else
                    cp_sou_zlei.Visible = False
                End If
                cp_zlei_table.Dispose()
            End If
        End If
    End Sub


    Protected Sub cp_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_delete.Click
        ' Checkboxes that share the name cp_int_id post their checked values joined by commas. For
        ' example, "3,8,15" yields three ids, and a non-numeric piece becomes 0.
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim cp_image_table As DataTable
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                cp_image_table = New DataTable
                ' The image file name is read before the row is deleted, since the delete
                ' statement below removes it.
                cp_image_table = ubb.tables("select cp_image from wn_cp where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i)))
                '删除图片
                If cp_image_table.Rows.Count > 0 AndAlso cp_image_table.Rows(0).Item("cp_image").ToString() <> "" Then
                    ' Removes both the full image and the copy under the sl folder. File.Delete
                    ' does not throw when the file is already missing.
                    IO.File.Delete(Server.MapPath("../file_shopimages/" & cp_image_table.Rows(0).Item("cp_image")))
                    IO.File.Delete(Server.MapPath("../file_shopimages/sl/" & cp_image_table.Rows(0).Item("cp_image")))
                End If
                ' Each product's wn_cp row and its wn_cp_pl rows (where pl_uid equals the product
                ' id) are queued. The leading ▓ is stripped before execution, so the batch runs
                ' only after every image is gone.
                sql_commandtext += "▓delete from wn_cp where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
                sql_commandtext += "▓delete from wn_cp_pl where pl_uid=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行删除命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        ' Rebinds the grid and pager, because Load ran before this click and showed the rows as
        ' they were before the delete.
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_quantity_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_lei.SelectedIndexChanged
        ' Shows the sub-category dropdown only when the chosen category has children; Text here is
        ' the selected value.
        If ubb.scalar("select count(*) from wn_cp_lei where cp_lei_fid=" & sql_id(cp_quantity_lei.Text)) > 0 Then
            cp_quantity_zlei.Visible = True
            cp_quantity_zlei.DataSource = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=" & sql_id(cp_quantity_lei.Text) & " order by cp_lei_id asc")
            cp_quantity_zlei.DataTextField = "cp_lei_bt"
            cp_quantity_zlei.DataValueField = "cp_lei_id"
            cp_quantity_zlei.DataBind()
        Else
            cp_quantity_zlei.Visible = False
            ' Clearing the items leaves the Text empty, so a later category update writes an empty
            ' cp_zlei.
            cp_quantity_zlei.Items.Clear()
        End If
    End Sub

    Protected Sub cp_quantity_uplei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_uplei.Click
        ' Nothing runs unless some rows are checked and a real category, not the "-1" placeholder,
        ' is chosen.
        If Request.Form("cp_int_id") <> "" AndAlso cp_quantity_lei.Text <> "-1" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Parent and sub-category are written together, so a parent without children also
                ' resets cp_zlei to empty.
                sql_commandtext += "▓update wn_cp set cp_flei='" & sql_text(cp_quantity_lei.Text) & "',cp_zlei='" & sql_text(cp_quantity_zlei.Text) & "' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_quantity_upverify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_upverify.Click
        '批量处理上架
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Every checked product gets cp_verify set to the literal '上架'.
                sql_commandtext += "▓update wn_cp set cp_verify='上架' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_quantity_downverify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_downverify.Click
        '批量处理下架
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' The opposite of the handler above: cp_verify is set to '下架'.
                sql_commandtext += "▓update wn_cp set cp_verify='下架' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_pp_quantity_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_pp_quantity_lei.SelectedIndexChanged
        ' The same child lookup as the category dropdown, run against the brand category table.
        If ubb.scalar("select count(*) from wn_cp_pp_lei where cp_pp_lei_fid=" & sql_id(cp_pp_quantity_lei.Text)) > 0 Then
            cp_pp_quantity_zlei.Visible = True
            cp_pp_quantity_zlei.DataSource = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=" & sql_id(cp_pp_quantity_lei.Text) & " order by cp_pp_lei_id asc")
            cp_pp_quantity_zlei.DataTextField = "cp_pp_lei_bt"
            cp_pp_quantity_zlei.DataValueField = "cp_pp_lei_id"
            cp_pp_quantity_zlei.DataBind()
        Else
            cp_pp_quantity_zlei.Visible = False
            cp_pp_quantity_zlei.Items.Clear()
        End If
    End Sub

    Protected Sub cp_pp_quantity_uplei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_pp_quantity_uplei.Click
        ' Uses the brand dropdowns' "-1" placeholder as its guard.
        If Request.Form("cp_int_id") <> "" AndAlso cp_pp_quantity_lei.Text <> "-1" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' cp_pp_flei and cp_pp_zlei are set together; an empty brand sub-list writes an
                ' empty cp_pp_zlei.
                sql_commandtext += "▓update wn_cp set cp_pp_flei='" & sql_text(cp_pp_quantity_lei.Text) & "',cp_pp_zlei='" & sql_text(cp_pp_quantity_zlei.Text) & "' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_quantity_vipdzTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_vipdzTrue.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' The cp_vipdz flag is stored as the text 'True'.
                sql_commandtext += "▓update wn_cp set cp_vipdz='True' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_quantity_vipdzFalse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_vipdzFalse.Click
        '批量会员打折Fasle
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' The cp_vipdz flag is stored as the text 'False'.
                sql_commandtext += "▓update wn_cp set cp_vipdz='False' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_quantity_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_Print.Click
        If Request.Form("cp_int_id") <> "" Then
            Dim print_ids As String = ""
            ' Each id goes through sql_id, so "3,x,8" becomes ",3,0,8"; the leading comma is
            ' removed below.
            For Each print_id As String In Request.Form("cp_int_id").Split(",")
                print_ids += "," & sql_id(print_id)
            Next
            ' This handler does not call Page_Load, because no data changes. The script calls
            ' ShowHtmlString with 700, 370, the print page URL carrying the ids, and a title.
            Print = "<script language=""javascript"" type=""text/javascript"">"
            Print += "ShowHtmlString(700,370,'admin_changpin_Print.aspx?cp_id=" & print_ids.Remove(0, 1) & "','商品列表');"
            Print += "</script>"
        End If
    End Sub

    Protected Sub upcp_ztup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_ztup.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Besides setting cp_zt, each row is stamped with the current time in cp_zt_px.
                ' Now() is turned into text by the server culture, so the stored format depends on
                ' it.
                sql_commandtext += "▓update wn_cp set cp_zt='True',cp_zt_px='" & Now() & "' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub upcp_ztdow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_ztdow.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Clears cp_zt only; cp_zt_px keeps its last stamp.
                sql_commandtext += "▓update wn_cp set cp_zt='False' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub upcp_newup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_newup.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets the cp_newzt flag to 'True' for each checked product.
                sql_commandtext += "▓update wn_cp set cp_newzt='True' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub upcp_newdpw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_newdpw.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets cp_newzt back to 'False'.
                sql_commandtext += "▓update wn_cp set cp_newzt='False' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub upcp_jpup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_jpup.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets the cp_goodzt flag to 'True' for each checked product.
                sql_commandtext += "▓update wn_cp set cp_goodzt='True' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub upcp_jpdow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_jpdow.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets cp_goodzt back to 'False'.
                sql_commandtext += "▓update wn_cp set cp_goodzt='False' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub upcp_hotup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_hotup.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets the cp_hotzt flag to 'True' for each checked product.
                sql_commandtext += "▓update wn_cp set cp_hotzt='True' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub upcp_hopdow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upcp_hopdow.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets cp_hotzt back to 'False'.
                sql_commandtext += "▓update wn_cp set cp_hotzt='False' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub shop_jgupok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles shop_jgupok.Click
        ' All four price inputs must be chosen or filled in, and the amount must be numeric;
        ' otherwise nothing runs and the page is not rebound.
        If shop_jgup0.Text <> "-1" And shop_jgup1.Text <> "-1" And shop_jgup2.Text <> "" And shop_jgup3.Text <> "-1" AndAlso IsNumeric(shop_jgup2.Text) Then
            Dim sql_execute_price As String = ""
            Dim price_selected As String = ""
            Dim price_insert As String
            price_insert = ""
            ' "基本价格" targets cp_jg; any other choice targets cp_tjjg.
            If shop_jgup0.Text = "基本价格" Then
                price_selected = "cp_jg"
            Else
                price_selected = "cp_tjjg"
            End If
            If shop_jgup3.Text = "百份" Then
                ' Percent mode: an input of "10" gives "(cp_jg * 0.1)", so "+" raises the price by
                ' 10%. Non-numeric text is rejected above. CStr formats the number with the current
                ' culture, and the SQL needs "." as the decimal separator.
                price_insert = "(" & price_selected & " * " & CStr(CType(shop_jgup2.Text, Double) / 100) & ")"
            Else
                ' In fixed mode the amount is used as a plain number, so "5" gives "5".
                price_insert = CStr(CType(shop_jgup2.Text, Double))
            End If
            ' "+" and "-" round the result to 2 decimals. "=" assigns without rounding, so in
            ' percent mode "10" with "=" sets the price to (cp_jg * 0.1), a tenth of itself.
            Select Case shop_jgup1.Text
                Case "+"
                    sql_execute_price = price_selected + "=round(" & price_selected & "+ " & price_insert & ",2)"
                Case "-"
                    sql_execute_price = price_selected + "=round(" & price_selected & "-" & price_insert & ",2)"
                Case "="
                    sql_execute_price = price_selected + "=" + price_insert
            End Select


            ' "修改选中" limits the update to the checked ids. Any other choice runs one update with
            ' no WHERE clause, which changes every product row.
            If shop_jgup4.Text = "修改选中" Then
                If Request.Form("cp_int_id") <> "" Then
                    sql_commandtext = ""
                    Dim i As Integer
                    For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                        sql_commandtext += "▓update wn_cp set " & sql_execute_price & " where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
                    Next
                    '执行更新命令
                    ubb.sql_execute(sql_commandtext.Remove(0, 1))
                End If
            Else
                ubb.sql_execute("update wn_cp set " & sql_execute_price & "")
            End If
            ' Runs only when the inputs pass the check above, so a rejected submission leaves the
            ' page as Load bound it.
            Page_Load(sender, e)
        End If
    End Sub

    Protected Sub cp_quantity_tjTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_tjTrue.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets the cp_tj flag to 'True' for each checked product.
                sql_commandtext += "▓update wn_cp set cp_tj='True' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_quantity_tjFalse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_quantity_tjFalse.Click
        If Request.Form("cp_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("cp_int_id").Split(",").Length - 1
                ' Sets cp_tj back to 'False', then rebinds like the other batch handlers.
                sql_commandtext += "▓update wn_cp set cp_tj='False' where cp_id=" + sql_id(Request.Form("cp_int_id").Split(",")(i))
            Next
            '执行更新命令
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
End Class
