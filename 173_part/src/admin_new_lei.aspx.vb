' Lets an administrator add a sub-category under a parent row of wn_new_lei and edit an existing
' one, each path switched on by a flag read from red_parrot.xml. Page_Load picks the path from the
' query string (admin_url=add with fleiid, or admin_url=upzlei with zleiid) and fills the form
' from the parent or stored row on the first request. On every upzlei request it also loads nav_tb
' and up_textbox_sing_tb, which the update handler reads afterwards. The click handlers check
' required fields and build SQL text through sql_text and sql_number, and can also create, move or
' delete the wn_nav entry whose URL is news_tables.aspx?new_lei=<id>. An update also rewrites
' news_catgory.xml and pushes the chosen settings down to the category's descendants.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization

Partial Class qiye_admin_admin_new_lei
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    ''' <summary>
    ''' Built up only in up_new_zlei_ok_Click, which starts it with a plain assignment and appends
    ''' further statements behind a ▓ character, so that all of them reach a single sql_execute
    ''' call.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' The wn_nav row whose URL points at the category being edited. It is loaded on every upzlei
    ''' request, postbacks included, because the update handler decides between updating the link
    ''' and inserting a new one by its row count.
    ''' </summary>
    Public nav_tb As DataTable
    ''' <summary>
    ''' The category row as stored before the edit. It is reloaded on each upzlei request, before
    ''' the click handler runs, so the handler still sees the old title when it renames the entry in
    ''' news_catgory.xml.
    ''' </summary>
    Dim up_textbox_sing_tb As DataTable
    ''' <summary>
    ''' Set on each load to True or False from the parrot_user flag.
    ''' </summary>
    Public parrot_user
    Public parrot_leinavcontrol

    ''' <summary>
    ''' Parses the text with the invariant culture and writes it back, so only a number reaches the
    ''' SQL text. NumberStyles.Number allows surrounding spaces, a sign and thousands separators, so
    ''' " 1,000 " becomes "1000". Any text that does not parse throws FormatException, which ends
    ''' the calling handler before its statement is executed.
    ''' </summary>
    Private Function sql_number(ByVal value As String) As String
        Dim number As Decimal
        If Not Decimal.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, number) Then
            Throw New FormatException()
        End If
        Return number.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function sql_text(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Inserts one sub-category under the parent shown in add_new_flei_id. It can also add a wn_nav
    ''' link for it, then leaves the form filled so that a sibling can be added next.
    ''' </summary>
    Protected Sub add_new_zlei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_new_zlei_ok.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_addnewslei") = "True" Then
            ' Title, sort order, top price and colour price must all be filled in; if one is empty
            ' only the message is shown and nothing is written.
            If add_new_zlei_bt.Text = "" Or add_new_zlei_px.Text = "" Or add_new_zlei_topmuch.Text = "" Or add_new_zlei_colormuch.Text = "" Then
                add_new_zlei_ts.Text = "分类标题,显示排序,置顶价格,套色价格 都是必填项！请修正后重试。"
            Else
                Dim lei_fid As String
                ' Builds the ancestor path stored in new_lei_pag by appending the parent id to the
                ' parent's own path. A parent with path "/0" and id 5 gives "/5"; a parent with
                ' path "/5" and id 12 gives "/5/12". The update handler's LIKE filters depend on
                ' this form.
                If add_new_lei_pag.Text = "/0" Then
                    lei_fid = "/" & add_new_flei_id.Text
                Else
                    lei_fid = add_new_lei_pag.Text & "/" & add_new_flei_id.Text
                End If

                ' new_lei_pag receives the path built above and new_lei_fid the parent id, while
                ' new_lei_look is copied from the parent row by a separate query. Each numeric
                ' field passes through sql_number, so a non-numeric sort order or photo setting
                ' throws before the insert runs.
                ubb.sql_execute("insert into wn_new_lei(new_lei_pag,new_lei_bt,new_lei_catgory,new_lei_fid,new_lei_px,new_lei_photo,new_lei_photo_width,new_lei_photo_height,new_lei_photo_itemcount,new_lei_photo_style,new_lei_tougao,new_lei_look,new_lei_tougao_sh,new_lei_wz,new_lei_jsnumber,new_lei_keywords,new_lei_description,new_lei_formwork,new_lei_diycode,new_lei_annex,new_lei_binding_table,new_lei_binding_text,new_lei_topmuch,new_lei_colormuch)values('" & sql_text(lei_fid) & "','" & ubb.nbb(add_new_zlei_bt.Text) & "','" & ubb.nbb(add_new_zlei_catgory.Text) & "','" & sql_text(add_new_flei_id.Text) & "'," & sql_number(add_new_zlei_px.Text) & ",'" & add_new_zlei_photo.Checked & "'," & sql_number(add_new_lei_photo_width.Text) & "," & sql_number(add_new_lei_photo_height.Text) & "," & sql_number(add_new_lei_photo_itemcount.Text) & "," & sql_number(add_new_lei_photo_style.Text) & ",'" & sql_text(add_new_zlei_tougao.Text) & "','" & sql_text(ubb.tables("select * from wn_new_lei where new_lei_id=" & sql_number(add_new_flei_id.Text)).rows(0).item("new_lei_look")) & "','" & sql_text(add_new_zlei_tougao_sh.Text) & "','" & sql_text(add_new_zlei_wz.Text) & "','" & ubb.nbb(add_new_zlei_jsnumber.Text) & "','" & ubb.nbb(add_new_zlei_keywords.Text) & "','" & ubb.nbb(add_new_zlei_description.Text) & "','" & ubb.nbb(add_new_zlei_formwork.Text) & "','" & ubb.nbb(add_new_zlei_diycode.Text) & "','" & sql_text(add_new_zlei_annex.Text) & "','" & ubb.nbb(add_new_zlei_binding_table.Text) & "','" & ubb.nbb(add_new_zlei_binding_text.Text) & "','" & sql_text(add_new_zlei_topmuch.Text) & "','" & sql_text(add_new_zlei_colormuch.Text) & "')")
                If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                    If add_navcatgory.Text <> "" And add_navcatgory.Text <> "不作导航显示" Then
                        Dim new_navfileurl As String
                        ' Finds the id of the row just inserted by taking the newest row with the
                        ' same title, since the insert returns no id. That id becomes part of the
                        ' link URL.
                        new_navfileurl = "news_tables.aspx?new_lei=" & ubb.tables("select top 1 new_lei_id from wn_new_lei where new_lei_bt='" & ubb.nbb(add_new_zlei_bt.Text) & "' order by new_lei_id desc").rows(0).item("new_lei_id")
                        ' The selected value becomes n_fid: "0" for a top-level entry, otherwise
                        ' the id of the chosen top-level nav item.
                        ubb.sql_execute("insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(add_new_zlei_bt.Text) & "','" & sql_text(new_navfileurl) & "','" & sql_text(add_navpx.Text) & "','商品分类自动创建'," & sql_number(add_navcatgory.Text) & ",'_blank')")
                        ' Raises the default sort order for the next entry; text that is not a number counts as 0.
                        add_navpx.Text = Val(add_navpx.Text) + 1
                    End If
                End If
                ' Bumps the sort value so the next sub-category added from this form defaults to
                ' the following position; the text was already checked as numeric by sql_number in
                ' the insert.
                add_new_zlei_px.Text += 1
                add_new_zlei_ts.Text = "成功添加一个新子类，请手动同步分类列表！"
            End If
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Stored as Booleans so the page can read the flags without parsing the XML again.
        If ubb.xml_tables("red_parrot.xml", "parrot_user") = "True" Then
            parrot_user = True
        Else
            parrot_user = False
        End If
        If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
            parrot_leinavcontrol = True
        Else
            parrot_leinavcontrol = False
        End If

        If ubb.xml_tables("red_parrot.xml", "parrot_addnewslei") = "True" Then
            Dim addzlei_tb As DataTable
            ' Add mode: fleiid names the parent, and its row supplies the photo setting, the
            ' submission setting, the title and the path for the new child.
            If ubb.query_string("admin_url") = "add" Then
                addzlei_tb = ubb.tables("select new_lei_id,new_lei_bt,new_lei_catgory,new_lei_pag,new_lei_photo,new_lei_tougao from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("fleiid")))
                If IsPostBack = False Then
                    ' A parent that shows photos forces its children to do the same, so the box is
                    ' ticked and locked.
                    If addzlei_tb.Rows(0).item("new_lei_photo") = True Then
                        add_new_zlei_photo.Checked = True
                        add_new_zlei_photo.Enabled = False
                    End If

                    ' new_lei_tougao holds "True", "False" or a user group id. "True" offers every
                    ' user group for submission, "False" turns submission off, and any other value
                    ' restricts the child to that one group.
                    If addzlei_tb.Rows(0).item("new_lei_tougao") = "True" Then
                        add_new_zlei_tougao.Enabled = True
                        add_new_zlei_tougao_sh.Enabled = True
                        add_new_zlei_tougao.DataSource = ubb.tables("select user_lei_name,user_lei_id from wn_user_lei order by user_lei_id asc")
                        add_new_zlei_tougao.DataTextField = "user_lei_name"
                        add_new_zlei_tougao.DataValueField = "user_lei_id"
                        add_new_zlei_tougao.DataBind()
                    End If

                    If addzlei_tb.Rows(0).item("new_lei_tougao") = "False" Then
                        add_new_zlei_tougao.Enabled = False
                        add_new_zlei_tougao_sh.Enabled = False
                    End If

                    ' Adds the single group as the only item, selects it and sets its value to the
                    ' stored id, so the id is what gets saved.
                    If addzlei_tb.Rows(0).item("new_lei_tougao") <> "True" And addzlei_tb.Rows(0).item("new_lei_tougao") <> "False" Then
                        add_new_zlei_tougao.Enabled = True
                        add_new_zlei_tougao_sh.Enabled = True
                        add_new_zlei_tougao.Items.Add(ubb.tables("select user_lei_name from wn_user_lei where user_lei_id=" & sql_number(addzlei_tb.Rows(0).item("new_lei_tougao"))).rows(0).item("user_lei_name"))
                        add_new_zlei_tougao.SelectedIndex = add_new_zlei_tougao.Items.Count - 1
                        add_new_zlei_tougao.Items(add_new_zlei_tougao.Items.Count - 1).Value = addzlei_tb.Rows(0).item("new_lei_tougao")
                    End If

                    If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                        add_new_zlei_annex.DataSource = ubb.tables("select form_id,form_name from wn_form order by form_id asc")
                        add_new_zlei_annex.DataTextField = "form_name"
                        add_new_zlei_annex.DataValueField = "form_id"
                        add_new_zlei_annex.DataBind()
                    End If


                    ' The parent's id, title and path are kept in the form because the click
                    ' handler reads them back on postback to build the new path.
                    add_new_flei_id.Text = addzlei_tb.Rows(0).item("new_lei_id")
                    add_new_flei_bt.Text = ubb.fnbb(addzlei_tb.Rows(0).item("new_lei_bt"))
                    add_new_lei_pag.Text = addzlei_tb.Rows(0).item("new_lei_pag")

                End If
            End If
            ' Rebinding only on the first request keeps the user's choice across postbacks. The
            ' list is the top-level nav items, with "不作导航显示" (no link) at index 0 and "一级导航显示"
            ' (value 0, top level) at index 1.
            If IsPostBack = False Then
                If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                    add_navcatgory.DataSource = ubb.tables("select n_bt,n_id,n_px,n_id,n_url from wn_nav where n_fid=0 order by n_px asc")
                    add_navcatgory.DataTextField = "n_bt"
                    add_navcatgory.DataValueField = "n_id"
                    add_navcatgory.DataBind()
                    add_navcatgory.Items.Insert(0, New ListItem("不作导航显示", "不作导航显示"))
                    add_navcatgory.Items.Insert(1, New ListItem("一级导航显示", "0"))
                End If
            End If
        End If

        If ubb.xml_tables("red_parrot.xml", "parrot_updatenewslei") = "True" Then
            ' Edit mode: zleiid is the category being changed, and its link is found by the exact
            ' URL that the add handler writes.
            If ubb.query_string("admin_url") = "upzlei" Then
                nav_tb = ubb.tables("select top 1 n_id,n_fid,n_px from wn_nav where n_url='news_tables.aspx?new_lei=" & sql_text(ubb.query_string("zleiid")) & "'")
                up_textbox_sing_tb = ubb.tables("select new_lei_bt,new_lei_catgory,new_lei_id,new_lei_fid,new_lei_photo_width,new_lei_photo_height,new_lei_photo_itemcount,new_lei_photo_style,new_lei_tougao,new_lei_tougao_sh,new_lei_wz,new_lei_px,new_lei_jsnumber,new_lei_keywords,new_lei_description,new_lei_formwork,new_lei_diycode,new_lei_annex,new_lei_binding_table,new_lei_binding_text,new_lei_topmuch,new_lei_colormuch from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid")))
                If IsPostBack = False Then
                    ' The nested query reads the parent through new_lei_fid. If the parent shows
                    ' photos, the child's box is forced on and locked; otherwise it shows the
                    ' child's own stored value.
                    If ubb.tables("select new_lei_photo from wn_new_lei where new_lei_id=" & sql_number(ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_fid"))).rows(0).item("new_lei_photo") = True Then
                        up_new_zlei_photo.Checked = True
                        up_new_zlei_photo.Enabled = False
                    Else
                        up_new_zlei_photo.Checked = ubb.tables("select new_lei_photo from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_photo")
                    End If

                    ' Uses the same three-way rule on the parent's new_lei_tougao as in add mode
                    ' ("True", "False" or a single group id).
                    If ubb.tables("select new_lei_tougao from wn_new_lei where new_lei_id=" & sql_number(ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_fid"))).rows(0).item("new_lei_tougao") = "True" Then
                        up_new_zlei_tougao.Enabled = True
                        up_new_zlei_tougao_sh.Enabled = True
                        up_new_zlei_tougao.DataSource = ubb.tables("select user_lei_name,user_lei_id from wn_user_lei order by user_lei_id asc")
                        up_new_zlei_tougao.DataTextField = "user_lei_name"
                        up_new_zlei_tougao.DataValueField = "user_lei_id"
                        up_new_zlei_tougao.DataBind()
                    End If

                    If ubb.tables("select new_lei_tougao from wn_new_lei where new_lei_id=" & sql_number(ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_fid"))).rows(0).item("new_lei_tougao") = "False" Then
                        up_new_zlei_tougao.Enabled = False
                        up_new_zlei_tougao_sh.Enabled = False
                    End If

                    ' The parent holds a single group id, so only that group is offered, with the
                    ' id as its value.
                    If ubb.tables("select new_lei_tougao from wn_new_lei where new_lei_id=" & sql_number(ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_fid"))).rows(0).item("new_lei_tougao") <> "False" And ubb.tables("select new_lei_tougao from wn_new_lei where new_lei_id=" & sql_number(ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_fid"))).rows(0).item("new_lei_tougao") <> "True" Then
                        up_new_zlei_tougao.Items.Add(ubb.tables("select user_lei_name from wn_user_lei where user_lei_id=" & sql_number(ubb.tables("select new_lei_tougao from wn_new_lei where new_lei_id=" & sql_number(ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_fid"))).rows(0).item("new_lei_tougao"))).rows(0).item("user_lei_name"))
                        up_new_zlei_tougao.Items(up_new_zlei_tougao.Items.Count - 1).Value = ubb.tables("select new_lei_tougao from wn_new_lei where new_lei_id=" & sql_number(ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("zleiid"))).rows(0).item("new_lei_fid"))).rows(0).item("new_lei_tougao")
                    End If

                    If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                        up_new_zlei_annex.DataSource = ubb.tables("select form_id,form_name from wn_form order by form_id asc")
                        up_new_zlei_annex.DataTextField = "form_name"
                        up_new_zlei_annex.DataValueField = "form_id"
                        up_new_zlei_annex.DataBind()
                        ' Setting Text selects the form whose id is stored in new_lei_annex.
                        up_new_zlei_annex.Text = up_textbox_sing_tb.Rows(0).item("new_lei_annex")
                    End If

                    up_new_lei_photo_width.Text = up_textbox_sing_tb.Rows(0).item("new_lei_photo_width")
                    up_new_lei_photo_height.Text = up_textbox_sing_tb.Rows(0).item("new_lei_photo_height")
                    up_new_lei_photo_itemcount.Text = up_textbox_sing_tb.Rows(0).item("new_lei_photo_itemcount")
                    up_new_lei_photo_style.Text = up_textbox_sing_tb.Rows(0).item("new_lei_photo_style")
                    ' Selects the stored submission and review settings; the lists were filled
                    ' above according to the parent.
                    up_new_zlei_tougao.SelectedValue = up_textbox_sing_tb.Rows(0).item("new_lei_tougao")
                    up_new_zlei_tougao_sh.SelectedValue = up_textbox_sing_tb.Rows(0).item("new_lei_tougao_sh")
                    up_new_zlei_bt.Text = up_textbox_sing_tb.Rows(0).item("new_lei_bt")
                    up_new_zlei_catgory.Text = up_textbox_sing_tb.Rows(0).item("new_lei_catgory")
                    up_new_zlei_wz.Text = up_textbox_sing_tb.Rows(0).item("new_lei_wz")
                    up_new_zlei_px.Text = up_textbox_sing_tb.Rows(0).item("new_lei_px")
                    up_new_zlei_jsnumber.Text = up_textbox_sing_tb.Rows(0).item("new_lei_jsnumber")
                    up_new_zlei_keywords.Text = up_textbox_sing_tb.Rows(0).item("new_lei_keywords")
                    up_new_zlei_description.Text = up_textbox_sing_tb.Rows(0).item("new_lei_description")
                    up_new_zlei_formwork.Text = up_textbox_sing_tb.Rows(0).item("new_lei_formwork")
                    up_new_zlei_diycode.Text = up_textbox_sing_tb.Rows(0).item("new_lei_diycode")
                    up_new_zlei_binding_table.Text = up_textbox_sing_tb.Rows(0).item("new_lei_binding_table")
                    up_new_zlei_binding_text.Text = up_textbox_sing_tb.Rows(0).item("new_lei_binding_text")
                    up_new_zlei_topmuch.Text = up_textbox_sing_tb.Rows(0).item("new_lei_topmuch")
                    up_new_zlei_colormuch.Text = up_textbox_sing_tb.Rows(0).item("new_lei_colormuch")

                    If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then

                        ' Leaves out the category's own link so it cannot be chosen as its own
                        ' parent entry.
                        up_navcatgory.DataSource = ubb.tables("select n_bt,n_id,n_px,n_id,n_url from wn_nav where n_fid=0 and n_url<>'news_tables.aspx?new_lei=" & sql_text(ubb.query_string("zleiid")) & "' order by n_px asc")
                        up_navcatgory.DataTextField = "n_bt"
                        up_navcatgory.DataValueField = "n_id"
                        up_navcatgory.DataBind()
                        up_navcatgory.Items.Insert(0, New ListItem("不作导航显示", "不作导航显示"))
                        up_navcatgory.Items.Insert(1, New ListItem("一级导航显示", "0"))
                        ' When a link already exists, its parent entry and sort order are
                        ' preselected; otherwise the list stays on its first item, "不作导航显示".
                        If nav_tb.Rows.Count > 0 Then
                            up_navcatgory.Text = nav_tb.Rows(0).item("n_fid")
                            up_navpx.Text = nav_tb.Rows(0).item("n_px")
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited category, mirrors the title change into news_catgory.xml, adjusts its nav
    ''' link and copies chosen settings to all descendants.
    ''' </summary>
    Protected Sub up_new_zlei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_new_zlei_ok.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_updatenewslei") = "True" Then

            ' Runs the same required-field check as the add handler.
            If up_new_zlei_bt.Text = "" Or up_new_zlei_px.Text = "" Or up_new_zlei_topmuch.Text = "" Or up_new_zlei_colormuch.Text = "" Then
                up_new_zlei_ts.Text = "分类标题,显示排序,置顶价格,套色价格 都是必填项！请修正后重试。"
            Else
                ' The first statement updates the category row itself; the statements that follow
                ' are appended to it.
                sql_commandtext = "update wn_new_lei set new_lei_bt='" & ubb.nbb(up_new_zlei_bt.Text) & "',new_lei_catgory='" & ubb.nbb(up_new_zlei_catgory.Text) & "',new_lei_px=" & sql_number(up_new_zlei_px.Text) & ",new_lei_photo='" & up_new_zlei_photo.Checked & "',new_lei_photo_width=" & sql_number(up_new_lei_photo_width.Text) & ",new_lei_photo_height=" & sql_number(up_new_lei_photo_height.Text) & ",new_lei_photo_itemcount=" & sql_number(up_new_lei_photo_itemcount.Text) & ",new_lei_photo_style=" & sql_number(up_new_lei_photo_style.Text) & ",new_lei_tougao='" & sql_text(up_new_zlei_tougao.Text) & "',new_lei_tougao_sh='" & sql_text(up_new_zlei_tougao_sh.Text) & "',new_lei_wz='" & sql_text(up_new_zlei_wz.Text) & "',new_lei_jsnumber='" & ubb.nbb(up_new_zlei_jsnumber.Text) & "',new_lei_keywords='" & ubb.nbb(up_new_zlei_keywords.Text) & "',new_lei_description='" & ubb.nbb(up_new_zlei_description.Text) & "',new_lei_formwork='" & ubb.nbb(up_new_zlei_formwork.Text) & "',new_lei_diycode='" & ubb.nbb(up_new_zlei_diycode.Text) & "',new_lei_annex='" & sql_text(up_new_zlei_annex.Text) & "',new_lei_binding_table='" & ubb.nbb(up_new_zlei_binding_table.Text) & "',new_lei_binding_text='" & ubb.nbb(up_new_zlei_binding_text.Text) & "',new_lei_topmuch='" & sql_text(up_new_zlei_topmuch.Text) & "',new_lei_colormuch='" & sql_text(up_new_zlei_colormuch.Text) & "' where new_lei_id=" & sql_number(ubb.query_string("zleiid"))
                Dim news_catgoryfileall As String
                ' Rewrites the XML entry "old title,id," into "new title,id,". The old title comes
                ' from up_textbox_sing_tb, loaded before this handler ran. The file is saved
                ' before any SQL runs, so a later FormatException from sql_number leaves the XML
                ' already changed.
                news_catgoryfileall = ubb.request_file("../web_xml/news_catgory.xml")
                news_catgoryfileall = news_catgoryfileall.Replace("" & up_textbox_sing_tb.Rows(0).item("new_lei_bt") & "," & ubb.query_string("zleiid") & ",", "" & ubb.nbb(up_new_zlei_bt.Text) & "," & ubb.query_string("zleiid") & ",")
                System.IO.File.WriteAllText(Server.MapPath("../web_xml/news_catgory.xml"), news_catgoryfileall, System.Text.Encoding.GetEncoding("UTF-8"))
                Dim new_url As String
                If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then

                    ' Choosing "不作导航显示" deletes the category's link. Any other choice updates the
                    ' existing link found in nav_tb or, if there is none, inserts a new one.
                    If up_navcatgory.Text <> "" And up_navcatgory.Text = "不作导航显示" Then
                        sql_commandtext &= "▓delete from wn_nav where n_url='news_tables.aspx?new_lei=" & sql_text(ubb.query_string("zleiid")) & "'"
                    Else
                        If nav_tb.Rows.Count > 0 Then
                            sql_commandtext &= "▓update wn_nav set n_bt='" & ubb.nbb(up_new_zlei_bt.Text) & "',n_fid='" & sql_text(up_navcatgory.Text) & "',n_px='" & sql_text(up_navpx.Text) & "' where n_id=" & nav_tb.Rows(0).item("n_id")
                        Else
                            new_url = "news_tables.aspx?new_lei=" & ubb.query_string("zleiid")
                            sql_commandtext &= "▓insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(up_new_zlei_bt.Text) & "','" & sql_text(new_url) & "','" & sql_text(up_navpx.Text) & "','文章子分类自动创建'," & sql_number(up_navcatgory.Text) & ",'_blank')"
                        End If
                    End If
                End If

                Dim okupall As String
                okupall = ""
                ' Each ticked box adds a SET clause so that field is copied to the descendants;
                ' fields whose box is not ticked keep their own values.
                If up_new_zlei_catgory_select.Checked = True Then
                    okupall &= ",new_lei_catgory='" & ubb.nbb(up_new_zlei_catgory.Text) & "'"
                End If
                ' The photo field is only added when the box is ticked, so the descendants can be
                ' switched on here but never switched off.
                If up_new_zlei_photo.Checked = True Then
                    okupall &= ",new_lei_photo='" & up_new_zlei_photo.Checked & "'"
                End If
                If up_new_zlei_annex_select.Checked = True Then
                    okupall &= ",new_lei_annex='" & sql_text(up_new_zlei_annex.Text) & "'"
                End If
                If up_new_zlei_binding_select.Checked = True Then
                    okupall &= ",new_lei_binding_table='" & ubb.nbb(up_new_zlei_binding_table.Text) & "',new_lei_binding_text='" & ubb.nbb(up_new_zlei_binding_text.Text) & "'"
                End If
                If up_new_zlei_much_select.Checked = True Then
                    okupall &= ",new_lei_topmuch='" & sql_text(up_new_zlei_topmuch.Text) & "',new_lei_colormuch='" & sql_text(up_new_zlei_colormuch.Text) & "'"
                End If

                If up_new_lei_photo_px.Checked = True Then
                    okupall &= ",new_lei_photo_width=" & sql_number(up_new_lei_photo_width.Text) & ",new_lei_photo_height=" & sql_number(up_new_lei_photo_height.Text) & ",new_lei_photo_itemcount=" & sql_number(up_new_lei_photo_itemcount.Text) & ",new_lei_photo_style=" & sql_number(up_new_lei_photo_style.Text) & ""
                End If

                If up_new_lei_formwork_select.Checked = True Then
                    okupall &= ",new_lei_formwork='" & ubb.nbb(up_new_zlei_formwork.Text) & "',new_lei_diycode='" & ubb.nbb(up_new_zlei_diycode.Text) & "'"
                End If

                ' new_lei_tougao is always copied. The two LIKE patterns match any path that ends
                ' in /id or has /id/ inside it, so for id 5 the paths "/5", "/3/5" and "/5/9"
                ' match but "/15" does not.
                sql_commandtext &= "▓update wn_new_lei set new_lei_tougao='" & sql_text(up_new_zlei_tougao.Text) & "'" & okupall & " where new_lei_pag like '%/" & sql_text(ubb.query_string("zleiid")) & "' or new_lei_pag like '%/" & sql_text(ubb.query_string("zleiid")) & "/%'"

                ' Every statement built above goes in this one call, in order: the category
                ' update, then the nav change, then the descendant update.
                ubb.sql_execute(sql_commandtext)
                up_new_zlei_ts.Text = "修改成功，更新分类列表显示最新效果！"
            End If
        End If
    End Sub

End Class
