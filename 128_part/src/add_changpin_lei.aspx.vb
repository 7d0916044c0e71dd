Imports System.Web.UI.WebControls

''' <summary>
''' Admin page for product categories (wn_cp_lei). It adds and edits categories, sets their index
''' and visibility flags, and deletes a category together with its direct children. It also keeps a
''' matching wn_nav menu entry whose n_url is "shop_tables.aspx?cp_lei=" plus the category id. After
''' each successful write, the click handlers call Page_Load again so the category list is reloaded.
''' </summary>
Public Class qiye_admin_admin_add_cp_lei
    Inherits System.Web.UI.Page
    Protected WithEvents add_cp_lei_bt As TextBox
    Protected WithEvents add_cp_lei_photo As TextBox
    Protected WithEvents add_cp_lei_guanggao As TextBox
    Protected WithEvents add_cp_lei_gg_img_showmap As RadioButtonList
    Protected WithEvents add_cp_lei_guanggao_text As TextBox
    Protected WithEvents add_cp_lei_annex As DropDownList
    Protected WithEvents add_cp_lei_px As TextBox
    Protected WithEvents add_cp_lei_jsnumber As TextBox
    Protected WithEvents add_cp_lei_category As TextBox
    Protected WithEvents add_cp_lei_navcatgory As DropDownList
    Protected WithEvents add_navcatgory_px As TextBox
    Protected WithEvents add_cp_lei_ok As Button
    Protected WithEvents up_cp_lei_ok As Button
    Protected WithEvents add_cp_lei_ts As Label
    Protected WithEvents cp_lei_quantity_show_true As Button
    Protected WithEvents cp_lei_quantity_show_false As Button
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Public ubb As New functionubb
    ''' <summary>
    ''' Holds the top-level categories (cp_lei_fid=0) ordered by cp_lei_px and is reloaded at the
    ''' end of every Page_Load run. It is public, so code outside this class can read it.
    ''' </summary>
    Public cp_lei_tb As DataTable
    ''' <summary>
    ''' Set only in edit mode (admin_url=uplei), to the category's existing menu entry if there is
    ''' one. up_cp_lei_ok_Click relies on it, which works because Page_Load runs before click
    ''' handlers on a postback.
    ''' </summary>
    Public nav_tb As DataTable
    ''' <summary>
    ''' Holds a batch of statements joined with ▓, the same marker that sql_text removes from
    ''' values.
    ''' </summary>
    Dim sql_commandtext As String

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal: Nothing becomes "", each ' is doubled (O'Neil
    ''' becomes O''Neil), and ▓ is removed so a value cannot add a statement marker to a batch.
    ''' </summary>
    Private Function sql_text(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''").Replace("▓", "")
    End Function

    ''' <summary>
    ''' Val reads the leading number and ignores the rest, so "12abc" gives 12, and "" or "abc"
    ''' gives 0. Invariant culture keeps "." as the decimal point (Val("3.5") gives "3.5") whatever
    ''' the server culture is.
    ''' </summary>
    Private Function sql_num(ByVal value As String) As String
        Return Val(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.query_string("index") = "True" Then
            ' The flag change redirects straight back to the fragment #nameid plus the id.
            ' Response.Redirect ends the response, so nothing below runs.
            ubb.sql_execute("update wn_cp_lei set cp_lei_index='True' where cp_lei_id=" & sql_num(ubb.query_string("index_id")))
            Response.Redirect("admin_add_changpin_lei.aspx#nameid" & ubb.query_string("index_id"))
        End If
        If ubb.query_string("index") = "False" Then
            ubb.sql_execute("update wn_cp_lei set cp_lei_index='False' where cp_lei_id=" & sql_num(ubb.query_string("index_id")))
            Response.Redirect("admin_add_changpin_lei.aspx#nameid" & ubb.query_string("index_id"))
        End If
        If ubb.query_string("admin_url") = "lei_delete" Then
            ' Matches the category and its direct children only (cp_lei_fid = id), so deeper
            ' descendants are not selected. For leiid=5 with children 8 and 9 this yields ids 5, 8
            ' and 9.
            Dim table_1 As DataTable = ubb.tables("select cp_lei_id from wn_cp_lei where cp_lei_id=" & sql_num(ubb.query_string("leiid")) & " or cp_lei_fid=" & sql_num(ubb.query_string("leiid")))
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To table_1.Rows.Count - 1
                ' Adds one menu delete per id, each closed by ▓, so the category delete appended
                ' next becomes the last statement of the batch.
                sql_commandtext = sql_commandtext & ("delete from wn_nav where n_url='shop_tables.aspx?cp_lei=" & table_1.Rows(i).Item("cp_lei_id") & "'▓")
            Next
            sql_commandtext = sql_commandtext & "delete from wn_cp_lei where cp_lei_id=" & sql_num(ubb.query_string("leiid")) & " or cp_lei_fid=" & sql_num(ubb.query_string("leiid"))
            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_add_changpin_lei.aspx")
        End If
        ' The dropdowns are bound only on the first request. On postbacks they keep their items
        ' and selection from view state.
        If IsPostBack = False Then
            '负类菜单
            If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                ' Offers only top-level menu entries (n_fid=0) as parents, and leaves out the
                ' entry that links to the category being edited so it cannot be chosen as its own
                ' parent.
                add_cp_lei_navcatgory.DataSource = ubb.tables("select n_bt,n_id,n_px,n_id,n_url from wn_nav where n_fid=0 and n_url<>'shop_tables.aspx?cp_lei=" & sql_text(ubb.query_string("leiid")) & "' order by n_px asc")
                add_cp_lei_navcatgory.DataTextField = "n_bt"
                add_cp_lei_navcatgory.DataValueField = "n_id"
                add_cp_lei_navcatgory.DataBind()
                ' These two items are inserted after DataBind so they stay first. "不作导航显示" means
                ' no menu entry and is compared literally by both save handlers, while "0" places
                ' the entry at the top menu level.
                add_cp_lei_navcatgory.Items.Insert(0, New ListItem("不作导航显示", "不作导航显示"))
                add_cp_lei_navcatgory.Items.Insert(1, New ListItem("一级导航显示", "0"))
            End If
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                add_cp_lei_annex.DataSource = ubb.tables("select form_id,form_name from wn_form order by form_id asc")
                add_cp_lei_annex.DataTextField = "form_name"
                add_cp_lei_annex.DataValueField = "form_id"
                add_cp_lei_annex.DataBind()
            End If
        End If

        '保存按钮
        If ubb.query_string("admin_url") = "uplei" Then
            up_cp_lei_ok.Enabled = True
            add_cp_lei_ok.Enabled = False
            ' This block runs on every request in edit mode, not only the first, so nav_tb is
            ' current when up_cp_lei_ok_Click runs after this method.
            Dim table_1a As DataTable = ubb.tables("select cp_lei_bt,cp_lei_px,cp_lei_photo,cp_lei_guanggao,cp_lei_guanggao_text,cp_lei_jsnumber,cp_lei_category,cp_lei_gg_img_showmap,cp_lei_annex from wn_cp_lei where cp_lei_id=" & sql_num(ubb.query_string("leiid")))
            nav_tb = ubb.tables("select top 1 n_id,n_fid,n_px from wn_nav where n_url='shop_tables.aspx?cp_lei=" & sql_text(ubb.query_string("leiid")) & "'")
            ' The fields are filled only on the first request, so values the admin typed before a
            ' postback are not overwritten before the save handler reads them.
            If IsPostBack = False AndAlso table_1a.Rows.Count > 0 Then
                add_cp_lei_bt.Text = table_1a.Rows(0).Item("cp_lei_bt")
                add_cp_lei_px.Text = table_1a.Rows(0).Item("cp_lei_px")
                add_cp_lei_photo.Text = table_1a.Rows(0).Item("cp_lei_photo")
                add_cp_lei_guanggao.Text = table_1a.Rows(0).Item("cp_lei_guanggao")
                add_cp_lei_guanggao_text.Text = table_1a.Rows(0).Item("cp_lei_guanggao_text")
                add_cp_lei_jsnumber.Text = table_1a.Rows(0).Item("cp_lei_jsnumber")
                add_cp_lei_category.Text = table_1a.Rows(0).Item("cp_lei_category")
                add_cp_lei_gg_img_showmap.Text = table_1a.Rows(0).Item("cp_lei_gg_img_showmap")
                If nav_tb.Rows.Count > 0 Then
                    ' Setting Text on a DropDownList selects the item with that value, here the
                    ' parent menu id n_fid.
                    add_cp_lei_navcatgory.Text = nav_tb.Rows(0).Item("n_fid")
                    add_navcatgory_px.Text = nav_tb.Rows(0).Item("n_px")
                End If
                add_cp_lei_annex.Text = table_1a.Rows(0).Item("cp_lei_annex")
            End If
        Else
            up_cp_lei_ok.Enabled = False
            add_cp_lei_ok.Enabled = True
        End If
        ' The list is refreshed last, after any flag change or save, so it shows the current state
        ' whenever a handler calls Page_Load.
        cp_lei_tb = ubb.tables("select cp_lei_bt,cp_lei_px,cp_lei_id,cp_lei_index,cp_lei_verify,cp_lei_jsnumber from wn_cp_lei where cp_lei_fid=0 order by cp_lei_px asc")
    End Sub

    Protected Sub add_cp_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_lei_ok.Click
        If add_cp_lei_bt.Text = "" Then
            add_cp_lei_ts.Text = "！请输入类名称"
            Exit Sub
        End If
        If add_cp_lei_px.Text = "" Then
            add_cp_lei_ts.Text = "！请输入类排序"
            Exit Sub
        End If
        ' Only the sort order is written as a bare number through sql_num; every other column is a
        ' quoted string.
        ubb.sql_execute("insert into wn_cp_lei(cp_lei_bt,cp_lei_photo,cp_lei_px,cp_lei_guanggao,cp_lei_gg_img_showmap,cp_lei_guanggao_text,cp_lei_jsnumber,cp_lei_category,cp_lei_annex)values('" & ubb.nbb(add_cp_lei_bt.Text) & "','" & ubb.nbb(add_cp_lei_photo.Text) & "'," & sql_num(add_cp_lei_px.Text) & ",'" & ubb.nbb(add_cp_lei_guanggao.Text) & "','" & sql_text(add_cp_lei_gg_img_showmap.Text) & "','" & ubb.nbb(add_cp_lei_guanggao_text.Text) & "','" & ubb.nbb(add_cp_lei_jsnumber.Text) & "','" & sql_text(add_cp_lei_category.Text) & "','" & sql_text(add_cp_lei_annex.Text) & "')")
        Dim n_url As String
        '如果为菜单显示则创建
        If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
            ' Both an empty value and the "不作导航显示" item mean that no menu entry is created.
            If add_cp_lei_navcatgory.Text <> "" And add_cp_lei_navcatgory.Text <> "不作导航显示" Then
                ' The new id is read back as the highest cp_lei_id with the same title, so if two
                ' categories share a title, the newest one is linked.
                n_url = "shop_tables.aspx?cp_lei=" & ubb.tables("select top 1 cp_lei_id from wn_cp_lei where cp_lei_bt='" & ubb.nbb(add_cp_lei_bt.Text) & "' order by cp_lei_id desc").rows(0).item("cp_lei_id")
                ubb.sql_execute("insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(add_cp_lei_bt.Text) & "','" & n_url & "','" & sql_text(add_navcatgory_px.Text) & "','商品分类自动创建'," & sql_num(add_cp_lei_navcatgory.Text) & ",'_blank')")
                ' Pre-fills the next menu sort number, so 4 becomes 5. Val turns text that is not
                ' a number into 0, which gives 1.
                add_navcatgory_px.Text = Val(add_navcatgory_px.Text) + 1
            End If
        End If
        ' Calls Page_Load directly to reload cp_lei_tb. IsPostBack is True here, so the dropdowns
        ' are not rebound.
        Page_Load(sender, e)
        ' Runs after Page_Load so the next category starts one sort position higher; for example,
        ' 10 becomes 11.
        add_cp_lei_px.Text = Val(add_cp_lei_px.Text) + 1
    End Sub

    Protected Sub up_cp_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_lei_ok.Click
        If add_cp_lei_bt.Text = "" Then
            add_cp_lei_ts.Text = "！类名不能为空"
            Exit Sub
        End If
        If add_cp_lei_px.Text = "" Then
            add_cp_lei_ts.Text = "！排序不能为空"
            Exit Sub
        End If
        ' All statements are joined into one ▓-separated batch and sent in a single sql_execute
        ' call at the end.
        sql_commandtext = "update wn_cp_lei set cp_lei_bt='" & ubb.nbb(add_cp_lei_bt.Text) & "',cp_lei_photo='" & sql_text(add_cp_lei_photo.Text) & "',cp_lei_px=" & sql_num(add_cp_lei_px.Text) & ",cp_lei_guanggao='" & sql_text(add_cp_lei_guanggao.Text) & "',cp_lei_guanggao_text='" & sql_text(add_cp_lei_guanggao_text.Text) & "',cp_lei_jsnumber='" & ubb.nbb(add_cp_lei_jsnumber.Text) & "',cp_lei_gg_img_showmap='" & sql_text(add_cp_lei_gg_img_showmap.Text) & "',cp_lei_category='" & sql_text(add_cp_lei_category.Text) & "',cp_lei_annex='" & sql_text(add_cp_lei_annex.Text) & "' where cp_lei_id=" & sql_num(ubb.query_string("leiid"))
        ' Copies the new cp_lei_category to the direct children of this category, one level only.
        sql_commandtext = sql_commandtext & "▓update wn_cp_lei set cp_lei_category='" & sql_text(add_cp_lei_category.Text) & "' where cp_lei_fid=" & sql_num(ubb.query_string("leiid"))
        Dim n_url As String
        If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
            If add_cp_lei_navcatgory.Text = "不作导航显示" Then
                sql_commandtext = sql_commandtext & "▓delete from wn_nav where n_url='shop_tables.aspx?cp_lei=" & sql_text(ubb.query_string("leiid")) & "'"
            Else
                ' nav_tb was loaded by Page_Load for this leiid, so it shows whether a menu entry
                ' already exists: the entry is updated if it does, and a new one is inserted
                ' otherwise.
                If nav_tb.Rows.Count > 0 Then '有该导航
                    sql_commandtext = sql_commandtext & ("▓update wn_nav set n_bt='" & ubb.nbb(add_cp_lei_bt.Text) & "',n_fid='" & sql_text(add_cp_lei_navcatgory.Text) & "',n_px='" & sql_text(add_navcatgory_px.Text) & "' where n_id=" & nav_tb.Rows(0).Item("n_id"))
                Else
                    n_url = "shop_tables.aspx?cp_lei=" & sql_text(ubb.query_string("leiid"))
                    sql_commandtext = sql_commandtext & ("▓insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(add_cp_lei_bt.Text) & "','" & n_url & "','" & sql_text(add_navcatgory_px.Text) & "','商品分类自动创建'," & sql_num(add_cp_lei_navcatgory.Text) & ",'_blank')")
                End If
            End If
        End If
        ubb.sql_execute(sql_commandtext)
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_lei_quantity_show_true_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_lei_quantity_show_true.Click
        If Request.Form("the_checkbox") <> "" Then
            sql_commandtext = ""
            Dim x As Integer
            ' the_checkbox holds the values of all checked boxes that share that name, joined by
            ' commas. For example, "3,7" produces two updates.
            For x = 0 To Request.Form("the_checkbox").Split(","c).Length - 1
                sql_commandtext = sql_commandtext & "▓update wn_cp_lei set cp_lei_verify='显示' where cp_lei_id=" & sql_num(Request.Form("the_checkbox").Split(","c)(x))
            Next
            ' Each statement is prefixed with ▓, so Remove(0, 1) drops the leading marker: "▓A▓B"
            ' becomes "A▓B".
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        ' Page_Load is called even when nothing was checked, so the list is always reloaded.
        Page_Load(sender, e)
    End Sub

    Protected Sub cp_lei_quantity_show_false_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cp_lei_quantity_show_false.Click
        If Request.Form("the_checkbox") <> "" Then
            sql_commandtext = ""
            Dim x As Integer
            For x = 0 To Request.Form("the_checkbox").Split(","c).Length - 1
                ' Works the same way as the show handler but writes 隐藏 (hidden) instead of 显示
                ' (shown).
                sql_commandtext = sql_commandtext & "▓update wn_cp_lei set cp_lei_verify='隐藏' where cp_lei_id=" & sql_num(Request.Form("the_checkbox").Split(","c)(x))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
End Class
