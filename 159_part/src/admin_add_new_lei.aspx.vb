''' <summary>
''' Manages news categories: it lists them from a pipe-separated list file, and adds, edits, deletes
''' and re-syncs rows in wn_new_lei together with their navigation entries in wn_nav. Page_Load
''' reads permission flags from red_parrot.xml, renders the list by joining file entries to table
''' rows, binds the dropdowns, and then handles a delete or edit request chosen by the admin_url
''' query value. The button handlers run after Page_Load and rely on state it prepared, such as the
''' edited category row and its navigation row. LinkButton1_Click and new_class rebuild the list
''' file from the table, and the listing, the delete branch and the edit handler all read or rewrite
''' that file. Database writes are built as SQL text, with several statements joined by ▓ and sent
''' in one sql_execute call.
''' </summary>
Public Class qiye_admin_admin_add_lei
    Inherits System.Web.UI.Page

    Protected WithEvents add_new_lei_bt As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_new_lei_photo As System.Web.UI.WebControls.CheckBox
    Protected WithEvents add_new_lei_catgory As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_lei_catgory_select As System.Web.UI.WebControls.CheckBox
    Protected WithEvents add_new_lei_annex As System.Web.UI.WebControls.DropDownList
    Protected WithEvents up_new_lei_annex_select As System.Web.UI.WebControls.CheckBox
    Protected WithEvents add_new_lei_keywords As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_new_lei_description As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_new_lei_wz As System.Web.UI.WebControls.DropDownList
    Protected WithEvents add_new_lei_px As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_new_lei_jsnumber As System.Web.UI.WebControls.TextBox
    Protected WithEvents new_lei_photo_width As System.Web.UI.WebControls.TextBox
    Protected WithEvents new_lei_photo_height As System.Web.UI.WebControls.TextBox
    Protected WithEvents new_lei_photo_itemcount As System.Web.UI.WebControls.TextBox
    Protected WithEvents new_lei_photo_style As System.Web.UI.WebControls.DropDownList
    Protected WithEvents up_new_lei_photo_px As System.Web.UI.WebControls.CheckBox
    Protected WithEvents add_new_lei_formwork As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_lei_formwork_select As System.Web.UI.WebControls.CheckBox
    Protected WithEvents add_new_lei_diycode As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_new_lei_binding_table As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_lei_binding_select As System.Web.UI.WebControls.CheckBox
    Protected WithEvents add_new_lei_binding_text As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_new_userlei_tougao As System.Web.UI.WebControls.DropDownList
    Protected WithEvents add_new_user_look As System.Web.UI.WebControls.DropDownList
    Protected WithEvents add_new_lei_tougao_sh As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents add_new_lei_topmuch As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_lei_much_select As System.Web.UI.WebControls.CheckBox
    Protected WithEvents add_new_lei_colormuch As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_navcatgory As System.Web.UI.WebControls.DropDownList
    Protected WithEvents add_navpx As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_new_lei_ok As System.Web.UI.WebControls.Button
    Protected WithEvents up_new_lei_ok As System.Web.UI.WebControls.Button
    Protected WithEvents add_new_lei_ts As System.Web.UI.WebControls.Label
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents new_lei_tables As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Helper through which the page reads configuration flags, query values and files, and runs
    ''' SQL.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Navigation row linked to the edited category, loaded in edit mode on every request so
    ''' up_new_lei_ok_Click can choose between updating and inserting a wn_nav row.
    ''' </summary>
    Public nav_tb As New DataTable
    ''' <summary>
    ''' Accumulates the rebuilt list text across LinkButton1_Click and the recursive new_class
    ''' calls; it starts as Nothing on each request, and every entry is prefixed with "|".
    ''' </summary>
    Dim catgory_code As String
    ''' <summary>
    ''' The edited category's row, loaded in Page_Load on every request in edit mode;
    ''' up_new_lei_ok_Click reads its old title to find the entry to rename in the list file.
    ''' </summary>
    Dim add_lei_textbox_tb As DataTable
    ''' <summary>
    ''' Batch of SQL statements separated by ▓, built up either by the delete branch or by the
    ''' update handler and passed to sql_execute once.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' Boolean flags read from red_parrot.xml on each load and exposed as public fields.
    ''' </summary>
    Public parrot_user As Object
    Public parrot_leinavcontrol As Object
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Each configuration flag is compared as the text "True"; any other returned text counts
        ' as off.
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
        ' Hides the add button when adding is not permitted; add_new_lei_ok_Click checks the same
        ' flag again before inserting.
        If ubb.xml_tables("red_parrot.xml", "parrot_addnewslei") = "True" Then
            add_new_lei_ok.Visible = True
        Else
            add_new_lei_ok.Visible = False
        End If
        ' First request only: the list markup, the user-class dropdowns and the form dropdown are
        ' built here and not rebuilt on postbacks.
        If Page.IsPostBack = False Then
            Dim new_lei_tables_index As Integer
            Dim text_split_categroy() As String
            Dim category_description() As String
            Dim new_lei_tables_tb As DataTable
            ' All categories are loaded once, and each list entry is then matched to its row in
            ' memory with DataTable.Select instead of one query per entry.
            new_lei_tables_tb = ubb.tables("select new_lei_photo,new_lei_tougao,new_lei_look,new_lei_tougao_sh,new_lei_wz,new_lei_px,new_lei_bt,new_lei_id,new_lei_fid,new_lei_jsnumber,new_lei_binding_table,new_lei_binding_text,new_lei_topmuch,new_lei_colormuch from wn_new_lei")
            new_lei_tables.Text = ""
            Try
                ' The list file holds entries separated by "|", each "name,id,flag", where the
                ' name carries indentation and a "┣ " marker for subcategories; for example
                ' "A,1,False|┣ B,2,True" lists A and its child B.
                text_split_categroy = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
                Dim new_lei_split_tables As DataRow()
                For new_lei_tables_index = 0 To text_split_categroy.Length - 1
                    category_description = text_split_categroy(new_lei_tables_index).Split(",")
                    ' If an id from the file is no longer in the table, Select returns no rows and
                    ' indexing row 0 throws, which ends the loop in the outer Catch and replaces
                    ' the whole list with the resync message.
                    new_lei_split_tables = new_lei_tables_tb.Select("new_lei_id=" & category_description(1))
                    new_lei_tables.Text += "<div class=""news_catgorm_div"" onmouseover=""this.style.backgroundColor='#DBDBDB'"" onmouseout=""this.style.backgroundColor='#FFFFFF'""><span style=""float: right;"">"
                    ' Each action link is emitted only when its permission flag is on; adding a
                    ' subcategory opens admin_new_lei.aspx in a popup rather than this page.
                    If ubb.xml_tables("red_parrot.xml", "parrot_addnewslei") = "True" Then
                        new_lei_tables.Text += "<a href=""javascript:ShowHtmlString(680,310,'admin_new_lei.aspx?admin_url=add&fleiid=" & category_description(1) & "','添加下级分类');"" >添加下级分类</a>　|　"
                    End If
                    If ubb.xml_tables("red_parrot.xml", "parrot_updatenewslei") = "True" Then
                        ' A parent id of "0" marks a top-level category, edited on this page
                        ' through admin_url=uplei; deeper categories are edited through the popup.
                        If new_lei_split_tables(0).Item("new_lei_fid") = "0" Then
                            new_lei_tables.Text += "<a href=""?admin_url=uplei&leiid=" & category_description(1) & """>修改</a>"
                        Else
                            new_lei_tables.Text += "<a href=""javascript:ShowHtmlString(680,300,'admin_new_lei.aspx?admin_url=upzlei&zleiid=" & category_description(1) & "','修改分类');"">修改</a>"
                        End If
                    End If
                    If ubb.xml_tables("red_parrot.xml", "parrot_deletenewslei") = "True" Then
                        ' The delete link carries the id in leiid and asks for confirmation on the
                        ' client; the lei_delete branch further down handles it on the next load.
                        new_lei_tables.Text += "　|　<a href=""?admin_url=lei_delete&leiid=" & category_description(1) & """ onclick=""javascrip:return confirm('删除一级分类后所有隶属此分类的子分类和文章都会被删除！你确认要删除此分类吗？');"">删除</a>"
                    End If
                    ' The name links to copying its list-page URL, and hovering passes an HTML
                    ' table of its settings to the client-side wsug call; True and False in the
                    ' photo flag are replaced by display words.
                    new_lei_tables.Text += "</span><a href=""javascript:copyToClipBoard('news_tables.aspx?new_lei=" & category_description(1) & "');"" onMouseOver=""wsug(event, '<table width=300 border=0 cellpadding=0 cellspacing=5 class=wuse12><tr><td width=80>图文显示：</td><td class=hongse12>" & new_lei_split_tables(0).Item("new_lei_photo").replace("True", "是").replace("False", "否") & "</td></tr><tr><td>投稿权限：</td><td>"

                    ' A submission right of "False" means closed; any other value is looked up as
                    ' a user-class id, and a failed lookup is caught here so one bad id does not
                    ' blank the whole list.
                    Try
                        If new_lei_split_tables(0).Item("new_lei_tougao") = "False" Then
                            new_lei_tables.Text += "不开放投稿"
                        Else
                            new_lei_tables.Text += ubb.tables("select user_lei_name from wn_user_lei where user_lei_id=" & new_lei_split_tables(0).Item("new_lei_tougao")).rows(0).item("user_lei_name")
                        End If
                    Catch ex As Exception
                        new_lei_tables.Text += "会员分类不存在"
                    End Try

                    new_lei_tables.Text += "</td></tr><tr><td>浏览权限：</td><td>"
                    ' A view right of "True" means public; otherwise the value is looked up as a
                    ' user-class id, and a failed lookup here is handled by the outer Catch.
                    If new_lei_split_tables(0).Item("new_lei_look") = "True" Then
                        new_lei_tables.Text += "对所有人公开"
                    Else
                        new_lei_tables.Text += ubb.tables("select user_lei_name from wn_user_lei where user_lei_id=" & new_lei_split_tables(0).Item("new_lei_look")).rows(0).item("user_lei_name")
                    End If
                    ' Ideographic spaces in the name are tripled so nesting depth shows wider in
                    ' the list; position, sort order and the jsnumber value follow the name.
                    new_lei_tables.Text &= "</td></tr><tr><td>投稿审核：</td><td>" & new_lei_split_tables(0).Item("new_lei_tougao_sh") & "</td></tr><tr><td>绑定列表页：</td><td>" & new_lei_split_tables(0).Item("new_lei_binding_table") & "</td></tr><tr><td>绑定正文页：</td><td>" & new_lei_split_tables(0).Item("new_lei_binding_text") & "</td></tr><tr><td>置顶价格：</td><td>" & new_lei_split_tables(0).Item("new_lei_topmuch") & " 个红币/天</td></tr><tr><td>套色价格：</td><td>" & new_lei_split_tables(0).Item("new_lei_colormuch") & " 个红币/天</td></tr></table>')"" onMouseOut=""wsug(event, 0)"">" & category_description(0).Replace("　", "　　　") & "</a>  <span class=""chense12"">" & new_lei_split_tables(0).Item("new_lei_wz") & "[" & new_lei_split_tables(0).Item("new_lei_px") & "]</span>  <span class=""huise12"">[约显码：" & new_lei_split_tables(0).Item("new_lei_jsnumber") & "]</span></div>"
                Next
            Catch ex As Exception
                new_lei_tables.Text = "分类列表同步错误，请点击""同步分类列表""更新分类列表"
            End Try

            ' Both user-class dropdowns list the same classes keyed by id, the value stored in
            ' new_lei_tougao and new_lei_look.
            add_new_userlei_tougao.DataSource = ubb.tables("select user_lei_name,user_lei_id from wn_user_lei order by user_lei_id asc")
            add_new_userlei_tougao.DataTextField = "user_lei_name"
            add_new_userlei_tougao.DataValueField = "user_lei_id"
            add_new_userlei_tougao.DataBind()
            add_new_user_look.DataSource = ubb.tables("select user_lei_name,user_lei_id from wn_user_lei order by user_lei_id asc")
            add_new_user_look.DataTextField = "user_lei_name"
            add_new_user_look.DataValueField = "user_lei_id"
            add_new_user_look.DataBind()
            ' The form dropdown is bound only when forms are enabled; otherwise it is left
            ' unbound.
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                add_new_lei_annex.DataSource = ubb.tables("select form_id,form_name from wn_form order by form_id asc")
                add_new_lei_annex.DataTextField = "form_name"
                add_new_lei_annex.DataValueField = "form_id"
                add_new_lei_annex.DataBind()
            End If
        End If
        ' Delete runs on any request with admin_url=lei_delete, before edit-mode setup, and ends
        ' with a redirect to the bare page so the query value is not carried into the next load.
        If ubb.xml_tables("red_parrot.xml", "parrot_deletenewslei") = "True" Then
            If ubb.query_string("admin_url") = "lei_delete" Then
                sql_commandtext = ""
                ' Selects the category and all descendants: new_lei_pag must end in "/id" or
                ' contain "/id/", so for id 5 the paths "/0/5" and "/0/5/8" match but "/0/15" does
                ' not.
                Dim bandwidth As DataTable = ubb.tables("select new_lei_id,new_lei_bt from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("leiid")) & " or (new_lei_pag like '%/" & sql_number(ubb.query_string("leiid")) & "' or new_lei_pag like '%/" & sql_number(ubb.query_string("leiid")) & "/%')")
                Dim ejia As String = ""
                For eqian As Integer = 0 To bandwidth.Rows.Count - 1
                    ' Builds an OR list over the article category column; for ids 5 and 8 it
                    ' becomes "or new_flei='5' or new_flei='8' ", and removing the first two
                    ' characters leaves a usable WHERE body.
                    ejia = ejia & "or new_flei='" & bandwidth.Rows(eqian).Item("new_lei_id") & "' "
                Next
                ejia = ejia.Remove(0, 2)
                Dim newTable As DataTable = ubb.tables("select new_image,new_id from wn_new where " & ejia)
                For i As Integer = 0 To newTable.Rows.Count - 1
                    Response.Write(newTable.Rows(i).Item("new_id") & "<br>")
                    ' An image value of "False" means the article has no picture; otherwise both
                    ' the full image and its copy in the sl folder are deleted from disk.
                    If newTable.Rows(i).Item("new_image") <> "False" Then
                        System.IO.File.Delete(Server.MapPath("../file_newsimages/" & newTable.Rows(i).Item("new_image")))
                        System.IO.File.Delete(Server.MapPath("../file_newsimages/sl/" & newTable.Rows(i).Item("new_image")))
                    End If
                    ' Each article queues deletes for itself, its wn_new_pl rows and its
                    ' wn_new_mood rows, with the separator added only between statements.
                    sql_commandtext = sql_commandtext & If(sql_commandtext = "", "", "▓") & "delete from wn_new where new_id=" & newTable.Rows(i).Item("new_id")
                    sql_commandtext = sql_commandtext & "▓delete from wn_new_pl where pl_uid=" & newTable.Rows(i).Item("new_id")
                    sql_commandtext = sql_commandtext & "▓delete from wn_new_mood where mood_news_id=" & newTable.Rows(i).Item("new_id")

                Next
                ' Adds a separator only when article deletes came before, so the category delete
                ' never follows an empty statement.
                If sql_commandtext <> "" Then
                    sql_commandtext = sql_commandtext & "▓"
                End If
                sql_commandtext = sql_commandtext & "delete from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("leiid")) & " or (new_lei_pag like '%/" & sql_number(ubb.query_string("leiid")) & "' or new_lei_pag like '%/" & sql_number(ubb.query_string("leiid")) & "/%')"
                ' The list file is edited as text here rather than rebuilt from the table.
                Dim new_catgory As String = ubb.request_file("../web_xml/news_catgory.xml")
                For dev As Integer = 0 To bandwidth.Rows.Count - 1
                    ' Each removed category's entry, with any leading indentation and marker, is
                    ' replaced by "*"; the title is escaped because it is matched as a regular
                    ' expression.
                    new_catgory = System.Text.RegularExpressions.Regex.Replace(new_catgory, "(　)*?(┣ )*?" & System.Text.RegularExpressions.Regex.Escape(bandwidth.Rows(dev).Item("new_lei_bt")) & "," & bandwidth.Rows(dev).Item("new_lei_id") & ",(False|True)", "*", Text.RegularExpressions.RegexOptions.IgnoreCase)
                    sql_commandtext = sql_commandtext & "▓delete from wn_nav where n_url='news_tables.aspx?new_lei=" & bandwidth.Rows(dev).Item("new_lei_id") & "'"
                Next
                ' Removing "*|" and then "|*" drops the placeholders with their separators:
                ' "*|*|C,3,True" becomes "C,3,True", and "A,1,True|*" becomes "A,1,True".
                new_catgory = new_catgory.Replace("*|", "")
                new_catgory = new_catgory.Replace("|*", "")
                ' The file is written as UTF-8, then the whole batch, including the wn_nav deletes
                ' for each removed category, runs in one call.
                System.IO.File.WriteAllText(Server.MapPath("../web_xml/news_catgory.xml"), new_catgory, System.Text.Encoding.GetEncoding("UTF-8"))
                ubb.sql_execute(sql_commandtext)
                Response.Redirect("admin_add_new_lei.aspx")
            End If
        End If
        ' The nav dropdown is bound after the delete branch and before edit-mode setup, which
        ' needs its items to exist when it selects the stored parent.
        If Page.IsPostBack = False Then
            If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                ' Only top-level navigation entries are offered as parents, and the entry pointing
                ' at the edited category is excluded so it cannot become its own parent.
                add_navcatgory.DataSource = ubb.tables("select n_bt,n_id,n_px,n_id,n_url from wn_nav where n_fid=0 and n_url<>'news_tables.aspx?new_lei=" & sql_number(ubb.query_string("leiid")) & "' order by n_px asc")
                add_navcatgory.DataTextField = "n_bt"
                add_navcatgory.DataValueField = "n_id"
                add_navcatgory.DataBind()
                ' Two fixed choices go first: one whose value equals its text, which the handlers
                ' treat as no navigation entry, and "0" for a top-level entry.
                add_navcatgory.Items.Insert(0, New Web.UI.WebControls.ListItem("不作导航显示", "不作导航显示"))
                add_navcatgory.Items.Insert(1, New Web.UI.WebControls.ListItem("一级导航显示", "0"))
            End If
        End If
        ' Edit mode swaps which button is enabled and reveals the checkboxes that choose which
        ' settings up_new_lei_ok_Click copies to subcategories.
        If ubb.query_string("admin_url") = "uplei" Then
            add_new_lei_ok.Enabled = False
            up_new_lei_ok.Enabled = True
            up_new_lei_catgory_select.Visible = True
            up_new_lei_annex_select.Visible = True
            up_new_lei_binding_select.Visible = True
            up_new_lei_much_select.Visible = True
            up_new_lei_photo_px.Visible = True
            up_new_lei_formwork_select.Visible = True
            ' Loaded on postbacks as well, because the update handler runs after Page_Load and
            ' reads the old title from this row; nav_tb is loaded for the same reason.
            add_lei_textbox_tb = ubb.tables("select new_lei_wz,new_lei_bt,new_lei_catgory,new_lei_photo,new_lei_photo_width,new_lei_photo_height,new_lei_photo_itemcount,new_lei_photo_style,new_lei_tougao_sh,new_lei_tougao,new_lei_look,new_lei_px,new_lei_jsnumber,new_lei_keywords,new_lei_description,new_lei_formwork,new_lei_diycode,new_lei_annex,new_lei_binding_table,new_lei_binding_text,new_lei_topmuch,new_lei_colormuch from wn_new_lei where new_lei_id=" & sql_number(ubb.query_string("leiid")))
            nav_tb = ubb.tables("select top 1 n_id,n_fid,n_px from wn_nav where n_url='news_tables.aspx?new_lei=" & sql_number(ubb.query_string("leiid")) & "'")
            ' Fields are filled only on the first request so posted edits are not overwritten;
            ' setting a list control's Text selects the item with that value.
            If Page.IsPostBack = False Then
                add_new_lei_wz.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_wz")
                add_new_lei_bt.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_bt")
                add_new_lei_catgory.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_catgory")
                add_new_lei_photo.Checked = add_lei_textbox_tb.Rows(0).Item("new_lei_photo")
                new_lei_photo_width.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_photo_width")
                new_lei_photo_height.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_photo_height")
                new_lei_photo_itemcount.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_photo_itemcount")
                new_lei_photo_style.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_photo_style")
                add_new_lei_tougao_sh.SelectedValue = add_lei_textbox_tb.Rows(0).Item("new_lei_tougao_sh")
                add_new_userlei_tougao.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_tougao")
                add_new_user_look.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_look")
                add_new_lei_px.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_px")
                add_new_lei_jsnumber.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_jsnumber")
                add_new_lei_keywords.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_keywords")
                add_new_lei_description.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_description")
                add_new_lei_formwork.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_formwork")
                add_new_lei_diycode.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_diycode")
                add_new_lei_annex.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_annex")
                add_new_lei_binding_table.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_binding_table")
                add_new_lei_binding_text.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_binding_text")
                add_new_lei_topmuch.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_topmuch")
                add_new_lei_colormuch.Text = add_lei_textbox_tb.Rows(0).Item("new_lei_colormuch")
                ' Without a linked navigation row the nav dropdown keeps its first item, the
                ' no-navigation choice.
                If nav_tb.Rows.Count > 0 Then
                    add_navcatgory.Text = nav_tb.Rows(0).Item("n_fid")
                    add_navpx.Text = nav_tb.Rows(0).Item("n_px")
                End If
            End If
        Else
            add_new_lei_ok.Enabled = True
            up_new_lei_ok.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds a top-level category when adding is permitted; title, sort order and both prices must
    ''' be non-empty.
    ''' </summary>
    Protected Sub add_new_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_new_lei_ok.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_addnewslei") = "True" Then
            If add_new_lei_bt.Text = "" Or add_new_lei_px.Text = "" Or add_new_lei_topmuch.Text = "" Or add_new_lei_colormuch.Text = "" Then
                add_new_lei_ts.Text = "分类标题,显示排序,置顶价格,套色价格 都是必填项！请修正后重试。"
            Else
                ' The path "/0" places the row at the top level; numbers pass through sql_number,
                ' and Val first turns a size such as "120px" into 120; the photo flag is stored as
                ' "True" or "False".
                ubb.sql_execute("insert into wn_new_lei(new_lei_pag,new_lei_bt,new_lei_catgory,new_lei_px,new_lei_photo,new_lei_photo_width,new_lei_photo_height,new_lei_photo_itemcount,new_lei_photo_style,new_lei_tougao,new_lei_look,new_lei_tougao_sh,new_lei_wz,new_lei_jsnumber,new_lei_keywords,new_lei_description,new_lei_formwork,new_lei_diycode,new_lei_annex,new_lei_binding_table,new_lei_binding_text,new_lei_topmuch,new_lei_colormuch)values('/0','" & ubb.nbb(add_new_lei_bt.Text) & "','" & ubb.nbb(add_new_lei_catgory.Text) & "'," & sql_number(add_new_lei_px.Text) & ",'" & add_new_lei_photo.Checked & "'," & sql_number(Val(new_lei_photo_width.Text)) & "," & sql_number(Val(new_lei_photo_height.Text)) & "," & sql_number(Val(new_lei_photo_itemcount.Text)) & "," & sql_number(new_lei_photo_style.Text) & ",'" & sql_text(add_new_userlei_tougao.Text) & "','" & sql_text(add_new_user_look.Text) & "','" & sql_text(add_new_lei_tougao_sh.Text) & "','" & sql_text(add_new_lei_wz.Text) & "','" & ubb.nbb(add_new_lei_jsnumber.Text) & "','" & ubb.nbb(add_new_lei_keywords.Text) & "','" & ubb.nbb(add_new_lei_description.Text) & "','" & ubb.nbb(add_new_lei_formwork.Text) & "','" & ubb.nbb(add_new_lei_diycode.Text) & "','" & sql_text(add_new_lei_annex.Text) & "','" & ubb.nbb(add_new_lei_binding_table.Text) & "','" & ubb.nbb(add_new_lei_binding_text.Text) & "','" & sql_number(add_new_lei_topmuch.Text) & "','" & sql_number(add_new_lei_colormuch.Text) & "')")
                If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                    ' A navigation entry is created only when navigation control is on and a real
                    ' parent was chosen; its URL needs the new id, taken as the highest id with
                    ' the same title.
                    If Not (add_navcatgory.Text = "") And Not (add_navcatgory.Text = "不作导航显示") Then
                        Dim news_tables_Url As String = "news_tables.aspx?new_lei="
                        news_tables_Url = news_tables_Url & ubb.tables("select top 1 new_lei_id from wn_new_lei where new_lei_bt='" & ubb.nbb(add_new_lei_bt.Text) & "' order by new_lei_id desc").rows(0).item("new_lei_id")
                        ubb.sql_execute("insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(add_new_lei_bt.Text) & "','" & news_tables_Url & "','" & sql_number(add_navpx.Text) & "','文章分类自动创建'," & sql_number(add_navcatgory.Text) & ",'_blank')")
                        ' Advances the navigation sort value for the next category; Val reads
                        ' empty text as 0, giving 1.
                        add_navpx.Text = Val(add_navpx.Text) + 1
                    End If
                End If
                ' Text += 1 adds numerically, so "5" becomes "6"; this handler does not rewrite
                ' the list file, which LinkButton1_Click rebuilds.
                add_new_lei_px.Text += 1
                add_new_lei_ts.Text = "恭喜你已经成功创建一个顶级分类"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the category given by leiid, renames its list-file entry, maintains its navigation row
    ''' and copies chosen settings to descendants, all in one batch.
    ''' </summary>
    Protected Sub up_new_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_new_lei_ok.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_updatenewslei") = "True" Then
            If add_new_lei_bt.Text = "" Then
                add_new_lei_ts.Text = "类名不能为空"
                Exit Sub
            Else
                ' The category's own row gets every field regardless of the checkboxes, which only
                ' govern what descendants receive.
                sql_commandtext = "update wn_new_lei set new_lei_bt='" & ubb.nbb(add_new_lei_bt.Text) & "',new_lei_catgory='" & ubb.nbb(add_new_lei_catgory.Text) & "',new_lei_px='" & sql_number(add_new_lei_px.Text) & "',new_lei_photo='" & add_new_lei_photo.Checked & "',new_lei_photo_width=" & sql_number(Val(new_lei_photo_width.Text)) & ",new_lei_photo_height=" & sql_number(Val(new_lei_photo_height.Text)) & ",new_lei_photo_itemcount=" & sql_number(Val(new_lei_photo_itemcount.Text)) & ",new_lei_photo_style=" & sql_number(new_lei_photo_style.Text) & ",new_lei_tougao='" & sql_text(add_new_userlei_tougao.Text) & "',new_lei_look='" & sql_text(add_new_user_look.Text) & "',new_lei_tougao_sh='" & sql_text(add_new_lei_tougao_sh.Text) & "',new_lei_wz='" & sql_text(add_new_lei_wz.Text) & "',new_lei_jsnumber='" & ubb.nbb(add_new_lei_jsnumber.Text) & "',new_lei_keywords='" & ubb.nbb(add_new_lei_keywords.Text) & "',new_lei_description='" & ubb.nbb(add_new_lei_description.Text) & "',new_lei_formwork='" & ubb.nbb(add_new_lei_formwork.Text) & "',new_lei_diycode='" & ubb.nbb(add_new_lei_diycode.Text) & "',new_lei_annex='" & sql_text(add_new_lei_annex.Text) & "',new_lei_binding_table='" & ubb.nbb(add_new_lei_binding_table.Text) & "',new_lei_binding_text='" & ubb.nbb(add_new_lei_binding_text.Text) & "',new_lei_topmuch='" & sql_number(add_new_lei_topmuch.Text) & "',new_lei_colormuch='" & sql_number(add_new_lei_colormuch.Text) & "' where new_lei_id=" & sql_number(ubb.query_string("leiid"))
                Dim new_catgory As String = ubb.request_file("../web_xml/news_catgory.xml")
                ' Renames the entry by replacing "old title,id," with "new title,id,"; the
                ' trailing comma keeps id 1 from matching inside an entry for id 12.
                new_catgory = new_catgory.Replace(add_lei_textbox_tb.Rows(0).Item("new_lei_bt") & "," & ubb.query_string("leiid") & ",", ubb.nbb(add_new_lei_bt.Text) & "," & ubb.query_string("leiid") & ",")
                System.IO.File.WriteAllText(Server.MapPath("../web_xml/news_catgory.xml"), new_catgory, System.Text.Encoding.GetEncoding("UTF-8"))
                If ubb.xml_tables("red_parrot.xml", "parrot_leinavcontrol") = "True" Then
                    ' The no-navigation choice deletes the linked wn_nav row; otherwise the row
                    ' found in Page_Load is updated, or a new one is inserted when none exists.
                    If add_navcatgory.Text = "不作导航显示" Then
                        sql_commandtext = sql_commandtext & "▓delete from wn_nav where n_url='news_tables.aspx?new_lei=" & sql_number(ubb.query_string("leiid")) & "'"
                    Else
                        If nav_tb.Rows.Count > 0 Then
                            sql_commandtext = sql_commandtext & "▓update wn_nav set n_bt='" & ubb.nbb(add_new_lei_bt.Text) & "',n_fid='" & sql_text(add_navcatgory.Text) & "',n_px='" & sql_number(add_navpx.Text) & "' where n_id=" & nav_tb.Rows(0).Item("n_id")
                        Else
                            Dim news_tables_Url As String = "news_tables.aspx?new_lei=" & sql_number(ubb.query_string("leiid"))
                            sql_commandtext = sql_commandtext & "▓insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & ubb.nbb(add_new_lei_bt.Text) & "','" & news_tables_Url & "','" & sql_number(add_navpx.Text) & "','文章分类自动创建'," & sql_number(add_navcatgory.Text) & ",'_blank')"
                        End If
                    End If
                End If
                ' newupdate collects optional SET clauses, each with a leading comma, appended
                ' after the two permission columns that are always copied down.
                Dim newupdate As String = ""
                If up_new_lei_catgory_select.Checked = True Then
                    newupdate = newupdate & ",new_lei_catgory='" & ubb.nbb(add_new_lei_catgory.Text) & "'"
                End If
                ' This tests the photo value itself rather than a separate selector, so
                ' descendants receive the photo flag only when it is being switched on.
                If add_new_lei_photo.Checked = True Then
                    newupdate = newupdate & ",new_lei_photo='" & add_new_lei_photo.Checked & "'"
                End If
                If up_new_lei_annex_select.Checked = True Then
                    newupdate = newupdate & ",new_lei_annex='" & sql_text(add_new_lei_annex.Text) & "'"
                End If
                If up_new_lei_binding_select.Checked = True Then
                    newupdate = newupdate & ",new_lei_binding_table='" & ubb.nbb(add_new_lei_binding_table.Text) & "',new_lei_binding_text='" & ubb.nbb(add_new_lei_binding_text.Text) & "'"
                End If
                If up_new_lei_much_select.Checked = True Then
                    newupdate = newupdate & ",new_lei_topmuch='" & sql_number(add_new_lei_topmuch.Text) & "',new_lei_colormuch='" & sql_number(add_new_lei_colormuch.Text) & "'"
                End If
                If up_new_lei_photo_px.Checked = True Then
                    newupdate = newupdate & ",new_lei_photo_width=" & sql_number(Val(new_lei_photo_width.Text)) & ",new_lei_photo_height=" & sql_number(Val(new_lei_photo_height.Text)) & ",new_lei_photo_itemcount=" & sql_number(Val(new_lei_photo_itemcount.Text)) & ",new_lei_photo_style=" & sql_number(new_lei_photo_style.Text) & ""
                End If
                If up_new_lei_formwork_select.Checked = True Then
                    newupdate = newupdate & ",new_lei_formwork='" & ubb.nbb(add_new_lei_formwork.Text) & "',new_lei_diycode='" & ubb.nbb(add_new_lei_diycode.Text) & "'"
                End If
                ' Descendants are matched with the same path patterns as the delete branch.
                sql_commandtext = sql_commandtext & "▓update wn_new_lei set new_lei_tougao='" & sql_text(add_new_userlei_tougao.Text) & "',new_lei_look='" & sql_text(add_new_user_look.Text) & "'" & newupdate & " where new_lei_pag like '%/" & sql_number(ubb.query_string("leiid")) & "' or new_lei_pag like '%/" & sql_number(ubb.query_string("leiid")) & "/%'"
                ubb.sql_execute(sql_commandtext)
                add_new_lei_ts.Text = "分类修改成功，请刷新分类列表查看效果"
                ' Re-running Page_Load on this postback reloads the row and navigation row but
                ' skips the list rebuild guarded by IsPostBack, so the status message asks for a
                ' refresh.
                Page_Load(sender, e)
                Exit Sub
            End If
        End If
    End Sub
    Public Sub new_class(ByVal tin As Integer, ByVal nbsp As String)
        Dim new_lei_zcj As New DataTable
        new_lei_zcj = ubb.tables("select new_lei_pag,new_lei_bt,new_lei_id from wn_new_lei where new_lei_fid=" & tin & " order by new_lei_px asc")
        Dim new_tjnumber As Integer
        For new_tjnumber = 0 To new_lei_zcj.Rows.Count - 1
            ' A scalar result above zero is taken as having children; the subtree is written
            ' before the next sibling, giving depth-first order.
            If ubb.scalar("select * from wn_new_lei where new_lei_fid=" & new_lei_zcj.Rows(new_tjnumber).Item("new_lei_id")) > 0 Then
                catgory_code = catgory_code & "|" & nbsp & "┣ " & new_lei_zcj.Rows(new_tjnumber).Item("new_lei_bt") & "," & new_lei_zcj.Rows(new_tjnumber).Item("new_lei_id") & ",False"
                new_class(new_lei_zcj.Rows(new_tjnumber).Item("new_lei_id"), nbsp & "　")
            Else
                catgory_code = catgory_code & "|" & nbsp & "┣ " & new_lei_zcj.Rows(new_tjnumber).Item("new_lei_bt") & "," & new_lei_zcj.Rows(new_tjnumber).Item("new_lei_id") & ",True"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the list file from the table: top-level categories unindented in sort order, each
    ''' followed by its subtree; A(1) with leaf child B(2), plus leaf D(4), gives "A,1,False|┣
    ''' B,2,True|D,4,True".
    ''' </summary>
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        Try
            Dim new_lei_tables_tb As DataTable
            new_lei_tables_tb = ubb.tables("select new_lei_bt,new_lei_id from wn_new_lei where new_lei_fid=0 order by new_lei_px asc")
            Dim new_tjnumber As Integer
            For new_tjnumber = 0 To new_lei_tables_tb.Rows.Count - 1
                If ubb.scalar("select count(*) from wn_new_lei where new_lei_fid=" & new_lei_tables_tb.Rows(new_tjnumber).Item("new_lei_id")) > 0 Then
                    catgory_code = catgory_code & "|" & new_lei_tables_tb.Rows(new_tjnumber).Item("new_lei_bt") & "," & new_lei_tables_tb.Rows(new_tjnumber).Item("new_lei_id") & ",False"
                    new_class(new_lei_tables_tb.Rows(new_tjnumber).Item("new_lei_id"), "")
                Else
                    catgory_code = catgory_code & "|" & new_lei_tables_tb.Rows(new_tjnumber).Item("new_lei_bt") & "," & new_lei_tables_tb.Rows(new_tjnumber).Item("new_lei_id") & ",True"
                End If
            Next
            ' Remove(0, 1) drops the leading "|"; with no top-level rows catgory_code is still
            ' Nothing, so Remove throws and the Catch shows the empty-category message.
            System.IO.File.WriteAllText(Server.MapPath("../web_xml/news_catgory.xml"), catgory_code.Remove(0, 1), System.Text.Encoding.GetEncoding("UTF-8"))
            ' Redirecting reloads the page so the listing is rendered from the new file.
            Response.Redirect("admin_add_new_lei.aspx")
        Catch ex As Exception
            new_lei_tables.Text = "文章分类是空的！请先建立文章分类后再同步列表。"
        End Try
    End Sub

    ''' <summary>
    ''' Returns the input unchanged when it is empty or parses as an invariant-culture number, else
    ''' "0": "12.5" and "1e3" stay, "1,000" and "abc" become "0", and "" stays "".
    ''' </summary>
    Private Function sql_number(ByVal value As String) As String
        Dim number As Double
        If value = "" OrElse Double.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then
            Return value
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text stays inside a quoted SQL literal: O'Hara becomes
    ''' O''Hara.
    ''' </summary>
    Private Function sql_text(ByVal value As String) As String
        Return value.Replace("'", "''")
    End Function
End Class
