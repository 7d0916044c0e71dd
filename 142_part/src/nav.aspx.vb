Imports System.IO
Imports System.Web.UI.WebControls

Partial Public Class b2b_parrot_admin_nav
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Every query, config-flag check, query-string read and SQL execution on this page goes
    ''' through this one instance.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Reloaded at the end of each Page_Load (postbacks included) with the top-level items in n_px
    ''' order; it is only bound to n_fid on the first load.
    ''' </summary>
    Public nav_tb As New DataTable
    ''' <summary>
    ''' Used only to build the two delete statements in Page_Load.
    ''' </summary>
    Dim sql_commandtext As String

    ''' <summary>
    ''' Nothing here runs unless the parrot_nav flag in red_parrot.xml is "True"; the up, down and
    ''' delete actions are driven by query-string values, not by postback events.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.xml_tables("red_parrot.xml", "parrot_nav") = "True" Then
            If Not IsPostBack Then
                ' The default sort value for a new item is the count of top-level rows, so with
                ' five top-level items the box starts at 5; a successful add then raises it by
                ' one.
                n_px.Text = ubb.scalar("select count(*) from wn_nav where n_fid=0")
                ' Inserting at index 1 needs an item already at index 0 of n_navs, so the source
                ' choices always follow that first entry.
                n_navs.Items.Insert(1, New ListItem("文章分类导航", "wn_new_lei"))
                ' nav_pos is the next free index: with the shop flag on, the last two choices go
                ' to 3 and 4, otherwise to 2 and 3.
                Dim nav_pos As Integer = 2
                If ubb.xml_tables("red_parrot.xml", "parrot_shop") = "True" Then
                    n_navs.Items.Insert(2, New ListItem("产品分类导航", "wn_cp_lei"))
                    nav_pos = 3
                End If
                n_navs.Items.Insert(nav_pos, New ListItem("资讯管理导航", "wn_wz"))
                n_navs.Items.Insert(nav_pos + 1, New ListItem("其他导航管理", "other"))
            End If
            ' Moving up swaps n_px with the nearest sibling below it under the same parent. If
            ' siblings have 2 and 3 and this item has 4, the one with 3 is picked, this item gets
            ' 3 and that sibling gets 4. With no such sibling nothing changes, but the redirect
            ' still runs.
            If ubb.query_string("up") = "True" Then
                Dim re_dr As DataTable = ubb.tables("select n_px,n_fid from wn_nav where n_id=" & Val(ubb.query_string("up_id")))
                If re_dr.Rows.Count > 0 Then
                Dim reds_tb As DataTable = ubb.tables("select top 1 n_px,n_id from wn_nav where n_fid = " & re_dr.Rows(0)("n_fid") & " and n_px < " & re_dr.Rows(0)("n_px") & " order by n_px desc")
                If reds_tb.Rows.Count > 0 Then
                    ' Both updates are joined with the ▓ character and passed to sql_execute in a
                    ' single call.
                    Dim sql_01 As String = "update wn_nav set n_px=" & reds_tb.Rows(0)("n_px") & " where n_id=" & Val(ubb.query_string("up_id"))
                    sql_01 += "▓update wn_nav set n_px=" & re_dr.Rows(0)("n_px") & " where n_id=" & reds_tb.Rows(0)("n_id")
                    ubb.sql_execute(sql_01)
                End If
                End If
                ' The anchor brings the list back to the moved row, and the redirect ends the
                ' request, so the code below does not run for this action.
                Response.Redirect("admin_nav.aspx#nameid" + ubb.query_string("up_id"))
            End If
            ' Moving down mirrors moving up: the nearest sibling with a higher n_px is found and
            ' the two values are swapped.
            If ubb.query_string("de") = "True" Then
                Dim re_dr As DataTable = ubb.tables("select n_px,n_fid from wn_nav where n_id=" & Val(ubb.query_string("de_id")))
                If re_dr.Rows.Count > 0 Then
                Dim reds_tb As DataTable = ubb.tables("select top 1 n_px,n_id from wn_nav where n_fid = " & re_dr.Rows(0)("n_fid") & " and n_px > " & re_dr.Rows(0)("n_px") & " order by n_px asc")
                If reds_tb.Rows.Count > 0 Then
                    Dim sql_01 As String = "update wn_nav set n_px=" & reds_tb.Rows(0)("n_px") & " where n_id=" & Val(ubb.query_string("de_id"))
                    sql_01 += "▓update wn_nav set n_px=" & re_dr.Rows(0)("n_px") & " where n_id=" & reds_tb.Rows(0)("n_id")
                    ubb.sql_execute(sql_01)
                End If
                End If
                Response.Redirect("admin_nav.aspx#nameid" + ubb.query_string("de_id"))
            End If

            ' n_id is selected twice. This query runs after the move actions, so the reorder is
            ' already saved when it loads.
            nav_tb = ubb.tables("select n_bt,n_id,n_px,n_id,n_url from wn_nav where n_fid=0 order by n_px asc")

            If Not IsPostBack Then
                ' Binding only on the first load keeps the user's parent choice across postbacks.
                n_fid.DataSource = nav_tb
                n_fid.DataTextField = "n_bt"
                n_fid.DataValueField = "n_id"
                n_fid.DataBind()
                ' The added first entry has value "0", which the add handler stores as n_fid,
                ' making the new item top-level.
                n_fid.Items.Insert(0, New ListItem("作为一级分类", "0"))
            End If


            ' Deletion has its own flag. It removes the item and the rows whose n_fid equals its
            ' id, so only direct children go with it.
            If ubb.xml_tables("red_parrot.xml", "parrot_deletenav") = "True" Then
                If ubb.query_string("admin_url") = "nav_delete" Then
                    sql_commandtext = "delete from wn_nav where n_id=" & Val(ubb.query_string("navid"))
                    sql_commandtext += "▓delete from wn_nav where n_fid=" & Val(ubb.query_string("navid"))
                    ubb.sql_execute(sql_commandtext)
                    Response.Redirect("admin_nav.aspx")
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds a title and URL from either the internal picker controls or the external text boxes,
    ''' checks the required fields, then inserts one wn_nav row.
    ''' </summary>
    Protected Sub add_new_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_new_lei_ok.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_addnav") = "True" Then
            Dim n_bt As String
            Dim n_url As String
            Try
                ' For internal links the second-level list n_leib is used only when it is visible
                ' and not on its "-1" entry; otherwise the top-level choice in n_leia gives both
                ' the id and the title.
                If n_lei.Text = "内部导航连接" Then
                    If n_navs.Text = "wn_new_lei" Then
                        n_url = "news_tables.aspx"
                        If n_leib.Visible = True And n_leib.Text <> "-1" Then
                            n_url += "?new_lei=" & n_leib.Text
                            ' News category text has "┣" and spaces stripped before use as the
                            ' title; the other sources use the item text as it is.
                            n_bt = n_leib.SelectedItem.Text.Replace("┣", "").Replace(" ", "")
                        Else
                            n_url += "?new_lei=" & n_leia.Text
                            n_bt = n_leia.SelectedItem.Text.Replace("┣", "").Replace(" ", "")
                        End If
                    End If

                    If n_navs.Text = "wn_cp_lei" Then
                        n_url = "shop_tables.aspx"
                        If n_leib.Visible = True And n_leib.Text <> "-1" Then
                            n_url += "?cp_lei=" & n_leib.Text
                            n_bt = n_leib.SelectedItem.Text
                        Else
                            n_url += "?cp_lei=" & n_leia.Text
                            n_bt = n_leia.SelectedItem.Text
                        End If
                    End If

                    If n_navs.Text = "wn_wz" Then
                        n_url = "information.aspx"
                        If n_leib.Visible = True And n_leib.Text <> "-1" Then
                            n_url += "?wz_id=" & n_leib.Text
                            n_bt = n_leib.SelectedItem.Text
                        Else
                            n_url += "?wz_id=" & n_leia.Text
                            n_bt = n_leia.SelectedItem.Text
                        End If
                    End If

                    ' For other pages, the selected value is already the target URL, such as
                    ' message.aspx or html/page.htm.
                    If n_navs.Text = "other" Then
                        n_url = n_leia.Text
                        n_bt = n_leia.SelectedItem.Text
                    End If

                    ' Single quotes are doubled because both values are concatenated into the
                    ' insert statement.
                    n_bt = sql_text(n_bt)
                    n_url = sql_text(n_url)
                End If

                If n_lei.Text = "外部导航连接" Then
                    n_bt = ubb.nbb(Me.n_bt.Text)
                    n_url = ubb.nbb(Me.n_url.Text)
                End If


                ' If no branch above set them, n_bt and n_url are still Nothing, and in VB Nothing
                ' = "" is True, so the missing-field message is shown.
                If n_bt = "" Or n_url = "" Or n_px.Text = "" Or (n_lei.Text = "内部导航连接" And n_navs.Text = "请选择导航分类") Or (n_lei.Text = "内部导航连接" And n_leia.Text = "-1") Then
                    add_nav_ts.Text = "有必填项没填，请修正后重试"
                Else
                    ' n_alias comes from the input written into Label4, so it can only be posted
                    ' after the internal link type was chosen; a non-empty alias replaces the
                    ' generated title.
                    If Request.Form("n_alias") <> "" Then
                        n_bt = Request.Form("n_alias").Replace("'", "''")
                    End If

                    ' Val(n_fid.Text) gives 0 for the "0" entry, so those rows match the top-level
                    ' queries that filter on n_fid=0.
                    ubb.sql_execute("insert into wn_nav(n_bt,n_url,n_px,n_sm,n_fid,n_open)values('" & n_bt & "','" & n_url & "','" & _
                    ubb.nbb(Me.n_px.Text) & "','" & ubb.nbb(Me.n_sm.Text) & "'," & Val(n_fid.Text) & ",'" & sql_text(n_open.Text) & "')")

                    add_nav_ts.Text = "恭喜你已经成功添加一个导航，你可以选择继续添加"

                    ' The string is converted to a number and back, so "5" becomes "6", ready for
                    ' the next add.
                    n_px.Text += 1
                End If

            Catch ex As Exception
                ' Any exception, for example SelectedItem being Nothing when no item is selected,
                ' is reported with the same missing-field message.
                add_nav_ts.Text = "有必填项没填，请修正后重试"
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing for Nothing, so an unset value still fails the empty check in the add
    ''' handler.
    ''' </summary>
    Private Shared Function sql_text(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Label1 to Label3 carry raw HTML table fragments that wrap the n_bt and n_url text boxes into
    ''' form rows, so they are shown and hidden together with those boxes.
    ''' </summary>
    Protected Sub n_lei_SelectedIndexChanged(sender As Object, e As EventArgs) Handles n_lei.SelectedIndexChanged
        If n_lei.Text = "内部导航连接" Then
            n_navs.Visible = True
            Label1.Visible = False
            Label2.Visible = False
            Label3.Visible = False
            n_bt.Visible = False
            n_url.Visible = False
            ' The alias input is plain HTML rather than a server control, which is why the add
            ' handler reads it through Request.Form.
            Label4.Text = "<tr><td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""wuse12"">别名：</td>" & _
                "<td height=""30"" class=""hongse12""><input type=""text"" name=""n_alias"" id=""n_alias"" class=""text_autox22_cccccc""/>&nbsp;如果留空，系统将自动生成名称。" & _
                "</td></tr><tr>"
            Label4.Visible = True
        End If
        If n_lei.Text = "外部导航连接" Then
            n_navs.Visible = False
            n_leia.Visible = False
            n_leib.Visible = False
            Label1.Text = " </td></tr><tr><td width=15% height=30 align=center bgcolor=#F6F6F6><span class=lanse12>导航名称：</span></td>" & _
            "<td height=30>"
            Label1.Visible = True
            Label2.Text = "<span class=hongse12>* 不能使用特殊符号</span></td></tr><tr>" & _
            "<td height=30 align=center bgcolor=#F6F6F6 class=lanse12>指向地址：</td>" & _
            "<td height=30>"
            Label2.Visible = True
            Label3.Text = "<span class=hongse12>* 必须是合法的url地址</span><span class=lanse12>，以 HTTP：// 开头的将作为外部连接</span>"
            Label3.Visible = True
            n_bt.Visible = True
            n_url.Visible = True
        End If
        ' Choosing the placeholder hides the pickers and the external fields, but Label4 keeps its
        ' current visibility.
        If n_lei.Text = "请选择导航类别" Then
            n_navs.Visible = False
            n_leia.Visible = False
            n_leib.Visible = False
            Label1.Visible = False
            Label2.Visible = False
            Label3.Visible = False
            n_bt.Visible = False
            n_url.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Refills n_leia for the chosen source and hides n_leib, so a second-level choice from an
    ''' earlier source can't carry over.
    ''' </summary>
    Protected Sub n_navs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles n_navs.SelectedIndexChanged
        If n_navs.Text = "wn_new_lei" Then
            n_leia.Visible = True
            n_leib.Visible = False
            n_leia.Items.Clear()
            n_leia.Items.Insert(0, New ListItem("请选择相应分类", "-1"))
            ' The file holds entries split by "|", each "text,value"; for example "A,3|B,7" adds A
            ' with value 3 and B with value 7.
            Dim lei_list() As String = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
            Dim lei_item() As String
            Try
                For i = 0 To lei_list.Length - 1
                    lei_item = lei_list(i).Split(",")
                    n_leia.Items.Add(lei_item(0))
                    n_leia.Items(n_leia.Items.Count - 1).Value = lei_item(1)
                Next
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try

        End If
        If n_navs.Text = "wn_cp_lei" Then
            n_leia.Visible = True
            n_leib.Visible = False
            ' With AppendDataBoundItems off, DataBind replaces the old items, and the "-1"
            ' placeholder is inserted after binding.
            n_leia.AppendDataBoundItems = False
            n_leia.DataSource = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=0 order by cp_lei_px asc")
            n_leia.DataTextField = "cp_lei_bt"
            n_leia.DataValueField = "cp_lei_id"
            n_leia.DataBind()
            n_leia.Items.Insert(0, New ListItem("请选择相应分类", "-1"))
        End If
        If n_navs.Text = "wn_wz" Then
            n_leia.Visible = True
            n_leib.Visible = False
            n_leia.AppendDataBoundItems = False
            n_leia.DataSource = ubb.tables("select wz_bt,wz_id from wn_wz order by wz_id asc")
            n_leia.DataTextField = "wz_bt"
            n_leia.DataValueField = "wz_id"
            n_leia.DataBind()
            n_leia.Items.Insert(0, New ListItem("请选择相应分类", "-1"))
        End If
        If n_navs.Text = "other" Then
            n_leia.Visible = True
            n_leib.Visible = False
            n_leia.AppendDataBoundItems = False
            n_leia.Items.Clear()
            ' The fixed pages depend on flags: the shop pages need parrot_shop, and the forum
            ' needs both parrot_user and parrot_bbs.
            n_leia.Items.Insert(0, New ListItem("留言本", "message.aspx"))
            If ubb.xml_tables("red_parrot.xml", "parrot_shop") = "True" Then
                n_leia.Items.Insert(1, New ListItem("购物车", "shoptrolley.aspx"))
                n_leia.Items.Insert(2, New ListItem("商品列表", "shop_tables.aspx"))
            End If
            If ubb.xml_tables("red_parrot.xml", "parrot_user") = "True" Then
                n_leia.Items.Add(New ListItem("会员中心", "usercontrolpanel.aspx"))
                If ubb.xml_tables("red_parrot.xml", "parrot_bbs") = "True" Then
                    n_leia.Items.Add(New ListItem("论坛", "BBS_Panel.aspx"))
                End If
            End If


            ' Every file in ../html is offered by file name, with the value prefixed by "html/".
            Dim html_dr() As String = Directory.GetFiles(Server.MapPath("../html"))
            For i = 0 To html_dr.Length - 1
                n_leia.Items.Add(Path.GetFileName(html_dr(i)))
                n_leia.Items(n_leia.Items.Count - 1).Value = "html/" & Path.GetFileName(html_dr(i))
            Next
            Dim html_url_dr() As String = Directory.GetFiles(Server.MapPath("../web_html"))
            For i = 0 To html_url_dr.Length - 1
                ' Only paths containing "diyaspx_" are listed, each offered under its name with an
                ' .aspx extension, for example diyaspx_about.htm becomes diyaspx_about.aspx.
                If html_url_dr(i).Contains("diyaspx_") Then
                    n_leia.Items.Add(Path.GetFileNameWithoutExtension(html_url_dr(i)) & ".aspx")
                    n_leia.Items(n_leia.Items.Count - 1).Value = Path.GetFileNameWithoutExtension(html_url_dr(i)) & ".aspx"
                End If
            Next
        End If
        If n_navs.Text = "请选择导航分类" Then
            n_leia.Visible = False
            n_leib.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Only product categories get a second level; for news and information sources n_leib stays
    ''' hidden.
    ''' </summary>
    Protected Sub n_leia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles n_leia.SelectedIndexChanged
        If n_navs.Text <> "other" Then
            ' cp_info holds the table name and the id, parent, title and sort columns. It is only
            ' filled for wn_cp_lei, and only that case reads it.
            Dim cp_info(4) As String
            If n_navs.Text = "wn_cp_lei" Then cp_info = {"wn_cp_lei", "cp_lei_id", "cp_lei_fid", "cp_lei_bt", "cp_lei_px"}

            If n_navs.Text = "wn_cp_lei" Then
                ' This checks whether any category has the selected id as its parent; the "-1"
                ' placeholder gives Val = -1.
                If ubb.tables("select * from " & cp_info(0) & " where " & cp_info(2) & "=" & Val(n_leia.Text)).rows.count > 0 Then
                    n_leib.Visible = True
                    n_leib.DataSource = ubb.tables("select " & cp_info(3) & "," & cp_info(1) & " from " & cp_info(0) & " where " & cp_info(2) & "=" & Val(n_leia.Text) & " order by " & cp_info(4) & " asc")
                    n_leib.DataTextField = cp_info(3)
                    n_leib.DataValueField = cp_info(1)
                    n_leib.DataBind()
                    ' The "-1" entry means the top category itself; the add handler treats it as a
                    ' fallback to n_leia.
                    n_leib.Items.Insert(0, New ListItem(" 以大分类作为导航连接", "-1"))
                Else
                    n_leib.Visible = False
                End If
            Else
                n_leib.Visible = False
            End If
        End If
    End Sub


End Class
