' Code-behind for an admin page that adds or edits product subcategories in wn_cp_lei and, when
' the parrot_leinavcontrol setting is "True", keeps a matching wn_nav entry whose URL is
' shop_tables.aspx?cp_lei= plus the subcategory id. Page_Load picks the mode from the admin_url
' query value ("add" or "upzlei") and fills the form on the first request. The two click handlers
' then write the form back as SQL text built through sql_num and sql_str. nav_tb is shared between
' Page_Load and the update handler, so Load must run before the click.
Partial Public Class qiye_admin_admin_cp_lei
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    ''' <summary>
    ''' Holds the category update plus any chained nav statement, built in up_cp_zlei_ok_Click and
    ''' run with a single sql_execute call.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' Refilled on every upzlei request, postbacks included, because up_cp_zlei_ok_Click runs after
    ''' Load and reads it to choose between updating and inserting the nav row.
    ''' </summary>
    Public nav_tb As DataTable

    ''' <summary>
    ''' Trims the value, parses it as an invariant-culture decimal and re-formats it, so " 1,200.50
    ''' " becomes "1200.50". Empty or non-numeric input throws FormatException instead of reaching
    ''' the SQL text.
    ''' </summary>
    Private Function sql_num(ByVal value As Object) As String
        Dim culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        Return Decimal.Parse(Convert.ToString(value).Trim(), System.Globalization.NumberStyles.Number, culture).ToString(culture)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function sql_str(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    Protected Sub add_cp_zlei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_zlei_ok.Click
        If add_cp_zlei_bt.Text = "" Then
            add_cp_zlei_ts.Text = "！请输入类名"
        ElseIf add_cp_zlei_px.Text = "" Then
            add_cp_zlei_ts.Text = "！请输入类排序"
        Else
            ' The new child copies cp_lei_category from its parent row, looked up by the parent id
            ' that Page_Load placed in add_cp_flei_id. If no such parent row exists, Rows(0)
            ' throws before the insert runs.
            ubb.sql_execute("insert into wn_cp_lei(cp_lei_bt,cp_lei_fid,cp_lei_px,cp_lei_jsnumber,cp_lei_category,cp_lei_annex)values('" & ubb.nbb(add_cp_zlei_bt.Text) & "','" & sql_num(add_cp_flei_id.Text) & "'," & sql_num(add_cp_zlei_px.Text) & ",'" & ubb.nbb(add_cp_lei_jsnumber.Text) & "','" & sql_str(ubb.tables("select cp_lei_category from wn_cp_lei where cp_lei_id=" & sql_num(add_cp_flei_id.Text)).rows(0).item("cp_lei_category")) & "','" & sql_str(add_cp_zlei_annex.Text) & "')")

            If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                ' The first list item's value equals its text, so choosing it skips nav creation;
                ' "0" makes a top-level nav entry.
                If (add_cp_lei_navcatgory.Text <> "" And add_cp_lei_navcatgory.Text <> "不作导航显示") Then
                    ' Recovers the id just inserted by taking the highest cp_lei_id with the same
                    ' title, so a duplicate title still resolves to the newest row.
                    Dim add_nav_catgory_url As String = "shop_tables.aspx?cp_lei=" & ubb.tables("select top 1 cp_lei_id from wn_cp_lei where cp_lei_bt='" & ubb.nbb(add_cp_zlei_bt.Text) & "' order by cp_lei_id desc").rows(0).item("cp_lei_id")
                    ubb.sql_execute("insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(add_cp_zlei_bt.Text) & "','" & sql_str(add_nav_catgory_url) & "','" & sql_num(add_navcatgory_px.Text) & "','商品子分类自动创建'," & sql_num(add_cp_lei_navcatgory.Text) & ",'_blank')")
                    ' VB adds numerically to the string, so "5" becomes "6", ready for the next
                    ' subcategory added on this page.
                    add_navcatgory_px.Text += 1

                End If
            End If

            add_cp_zlei_ts.Text = "成功添加一个新子类"
            add_cp_zlei_px.Text += 1
        End If
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs before any mode-specific loading on every request.
        ubb.cms_anquan()
        If ubb.query_string("admin_url") = "add" Then
            Dim tb_cp_lei As DataTable = New DataTable
            tb_cp_lei = ubb.tables("select cp_lei_id,cp_lei_bt from wn_cp_lei where cp_lei_id=" & sql_num(ubb.query_string("fleiid")))
            If Not IsPostBack Then
                ' Filled only on the first request so the parent id survives postbacks and is
                ' available to add_cp_zlei_ok_Click.
                add_cp_flei_id.Text = tb_cp_lei.Rows(0).Item("cp_lei_id")
                add_cp_flei_bt.Text = ubb.fnbb(tb_cp_lei.Rows(0).Item("cp_lei_bt"))
            End If
            tb_cp_lei.Dispose()
        End If
        If Not IsPostBack Then
            If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                add_cp_lei_navcatgory.DataSource = ubb.tables("select n_bt,n_id,n_px,n_id,n_url from wn_nav where n_fid=0 order by n_px asc")
                add_cp_lei_navcatgory.DataTextField = "n_bt"
                add_cp_lei_navcatgory.DataValueField = "n_id"
                add_cp_lei_navcatgory.DataBind()
                ' Inserted after DataBind, because binding replaces the item list; indices 0 and 1
                ' put these choices ahead of the bound nav rows.
                add_cp_lei_navcatgory.Items.Insert(0, New ListItem("不作导航显示", "不作导航显示"))
                add_cp_lei_navcatgory.Items.Insert(1, New ListItem("一级导航显示", "0"))
            End If
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                add_cp_zlei_annex.DataSource = ubb.tables("select form_id,form_name from wn_form order by form_id asc")
                add_cp_zlei_annex.DataTextField = "form_name"
                add_cp_zlei_annex.DataValueField = "form_id"
                add_cp_zlei_annex.DataBind()
            End If

        End If
        If ubb.query_string("admin_url") = "upzlei" Then
            ' Finds the nav entry linked to this subcategory through its URL; zero rows means none
            ' exists yet.
            nav_tb = ubb.tables("select top 1 * from wn_nav where n_url='shop_tables.aspx?cp_lei=" & sql_num(ubb.query_string("zleiid")) & "'")
            If Not IsPostBack Then
                Dim tb_cp_lei_flei As DataTable = New DataTable
                tb_cp_lei_flei = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=0 order by cp_lei_id asc")
                up_cp_flei.DataSource = tb_cp_lei_flei
                up_cp_flei.DataTextField = "cp_lei_bt"
                up_cp_flei.DataValueField = "cp_lei_id"
                up_cp_flei.DataBind()
                ' "-1" is checked in up_cp_zlei_ok_Click to leave cp_lei_fid and cp_lei_category
                ' unchanged.
                up_cp_flei.Items.Insert(0, New ListItem("不更改此分类请不必选择", "-1"))
                Dim tb_cp_zlei As DataTable = ubb.tables("select cp_lei_annex,cp_lei_bt,cp_lei_px,cp_lei_jsnumber from wn_cp_lei where cp_lei_id=" & sql_num(ubb.query_string("zleiid")))
                If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                    up_cp_zlei_annex.DataSource = ubb.tables("select form_id,form_name from wn_form order by form_id asc")
                    up_cp_zlei_annex.DataTextField = "form_name"
                    up_cp_zlei_annex.DataValueField = "form_id"
                    up_cp_zlei_annex.DataBind()
                    ' Setting Text on a bound list selects the item whose value matches the stored
                    ' form id.
                    up_cp_zlei_annex.Text = tb_cp_zlei.Rows(0).item("cp_lei_annex")
                End If
                up_cp_zlei_bt.Text = tb_cp_zlei.Rows(0).item("cp_lei_bt")
                up_cp_zlei_px.Text = tb_cp_zlei.Rows(0).item("cp_lei_px")
                up_cp_lei_jsnumber.Text = tb_cp_zlei.Rows(0).item("cp_lei_jsnumber")
                If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                    ' The subcategory's own nav entry is left out, so it cannot be chosen as its
                    ' own parent.
                    up_cp_lei_navcatgory.DataSource = ubb.tables("select n_bt,n_id,n_px,n_id,n_url from wn_nav where n_fid=0 and n_url<>'shop_tables.aspx?cp_lei=" & sql_num(ubb.query_string("zleiid")) & "' order by n_px asc")
                    up_cp_lei_navcatgory.DataTextField = "n_bt"
                    up_cp_lei_navcatgory.DataValueField = "n_id"
                    up_cp_lei_navcatgory.DataBind()
                    up_cp_lei_navcatgory.Items.Insert(0, New ListItem("不作导航显示", "不作导航显示"))
                    up_cp_lei_navcatgory.Items.Insert(1, New ListItem("一级导航显示", "0"))
                    ' Preselects the existing nav parent and sort order only when a linked entry
                    ' was found.
                    If nav_tb.Rows().Count() > 0 Then
                        up_cp_lei_navcatgory.Text = nav_tb.Rows(0).Item("n_fid")
                        up_navcatgory_px.Text = nav_tb.Rows(0).Item("n_px")
                    End If
                End If
            End If
        End If
    End Sub

    Protected Sub up_cp_zlei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_zlei_ok.Click
        If up_cp_zlei_bt.Text = "" Then
            up_cp_zlei_ts.Text = "！类名不能为空"
        ElseIf up_cp_zlei_px.Text = "" Then
            up_cp_zlei_ts.Text = "！排序不能为空"
        Else
            Dim add_cp_flei_zkuo As String
            If up_cp_flei.Text = "-1" Then
                add_cp_flei_zkuo = ""
            Else
                ' Moving to a new parent also copies that parent's cp_lei_category, keeping the
                ' same rule the add handler uses.
                add_cp_flei_zkuo = ",cp_lei_fid='" & sql_num(up_cp_flei.Text) & "',cp_lei_category='" & sql_str(ubb.tables("select cp_lei_category from wn_cp_lei where cp_lei_id=" & sql_num(up_cp_flei.Text)).rows(0).item("cp_lei_category")) & "'"
            End If
            sql_commandtext = "update wn_cp_lei set cp_lei_bt='" & ubb.nbb(up_cp_zlei_bt.Text) & "',cp_lei_px=" & sql_num(up_cp_zlei_px.Text) & add_cp_flei_zkuo & ",cp_lei_jsnumber='" & ubb.nbb(up_cp_lei_jsnumber.Text) & "',cp_lei_annex='" & sql_str(up_cp_zlei_annex.Text) & "' where cp_lei_id=" & sql_num(ubb.query_string("zleiid"))
            If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                If up_cp_lei_navcatgory.Text = "不作导航显示" Then
                    ' Choosing the no-nav item removes any linked nav entry, matched by URL.
                    sql_commandtext &= "▓delete from wn_nav where n_url='shop_tables.aspx?cp_lei=" & sql_num(ubb.query_string("zleiid")) & "'"
                Else
                    ' With a linked row present it is updated in place by n_id, and title, parent
                    ' and order follow the form. Otherwise a new nav row is created with the same
                    ' URL pattern the add handler uses.
                    If nav_tb.Rows().Count() > 0 Then
                        sql_commandtext &= "▓update wn_nav set n_bt='" & ubb.nbb(up_cp_zlei_bt.Text) & "',n_fid=" & sql_num(up_cp_lei_navcatgory.Text) & ",n_px=" & sql_num(up_navcatgory_px.Text) & " where n_id=" & sql_num(nav_tb.Rows(0).Item("n_id"))
                    Else
                        Dim up_nav_catgory_url As String
                        up_nav_catgory_url = "shop_tables.aspx?cp_lei=" & sql_num(ubb.query_string("zleiid"))
                        sql_commandtext &= "▓insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(up_cp_zlei_bt.Text) & "','" & sql_str(up_nav_catgory_url) & "'," & sql_num(up_navcatgory_px.Text) & ",'商品子分类自动创建'," & sql_num(up_cp_lei_navcatgory.Text) & ",'_blank')"
                    End If
                End If
            End If
            ' Only when validation passes do the category change and any nav change go out
            ' together in this one call.
            ubb.sql_execute(sql_commandtext)
            up_cp_zlei_ts.Text = "修改成功"
        End If
    End Sub

End Class
