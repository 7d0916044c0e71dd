Imports System.Web.UI.WebControls

''' <summary>
''' Admin page for the custom display styles stored in wn_diyclass. Page_Load lists every row in the
''' repeater and, when the query string has update=True and an id, fills the form for editing. The
''' add and update buttons write the form back to the table. class_item_SelectedIndexChanged fills
''' the category choices and the default query and template text for the chosen source.
''' code_come_Click reloads the form from the |-joined export that Page_Load builds when given
''' codeout_id.
''' </summary>
Public Class parrot_admin_diyclass
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents class_name As TextBox
    Protected WithEvents class_jsnumber As TextBox
    Protected WithEvents CheckBox1 As CheckBox
    Protected WithEvents class_config As RadioButtonList
    Protected WithEvents class_LoseHtml As RadioButtonList
    Protected WithEvents class_item As DropDownList
    Protected WithEvents class_category As DropDownList
    Protected WithEvents class_count As TextBox
    Protected WithEvents class_sqlsing As TextBox
    Protected WithEvents class_timesing As TextBox
    Protected WithEvents class_code As TextBox
    Protected WithEvents code_come As Button
    Protected WithEvents diy_class_ok As Button
    Protected WithEvents update_class_ok As Button
    Protected WithEvents diyclass_data As Repeater
    Protected WithEvents new_quantity_delete As Button
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Helper instance through which every database query, statement, query-string read and file
    ''' read on this page goes.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Used only by new_quantity_delete_Click, which resets it to empty before appending, so
    ''' nothing carries over between clicks.
    ''' </summary>
    Private  sql_commandtext as string 
    ''' <summary>
    ''' Inserts a new style row built from the form fields.
    ''' </summary>
    Protected Sub diy_class_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles diy_class_ok.Click
        ' "-1" is the unselected value of class_item and "0" counts as a missing count. Or
        ' evaluates every test, which only costs a few plain text comparisons here.
        If class_name.Text = "" Or class_code.Text = "" Or class_item.Text = "-1" Or class_count.Text = "0" Or class_timesing.Text = "" Then
            Response.Write("<script>alert('样式标题，显示参数，显示条数与样式代码不能为空，请修正后重试！');history.back();</script>")
            ' Response.End stops the page after the alert script, so no list markup or other
            ' handler output follows it.
            Response.End()
        Else
            ' Text fields pass through ubb.nbb, while the two radio list values only have single
            ' quotes doubled. The column list and the value list must stay in the same order, one
            ' to one.
            ubb.sql_execute("insert into wn_diyclass(class_name,class_LoseHtml,class_code,class_item,class_category,class_count,class_sqlsing,class_config,class_timesing,class_jsnumber)values('" & ubb.nbb(class_name.Text) & "','" & class_LoseHtml.Text.Replace("'", "''") & "','" & ubb.nbb(class_code.Text) & "','" & ubb.nbb(class_item.Text) & "','" & ubb.nbb(class_category.Text) & "','" & ubb.nbb(class_count.Text) & "','" & ubb.nbb(class_sqlsing.Text) & "','" & class_config.Text.Replace("'", "''") & "','" & ubb.nbb(class_timesing.Text) & "','" & class_jsnumber.Text.Replace("'", "''") & "')")
            ' Redirecting to the bare page URL drops any update, id or codeout_id values, so the
            ' form returns to add mode.
            Response.Write("<script>alert('自定义样式保存成功！');document.location.href='admin_diyclass.aspx';</script>")
            Response.End()
        End If
    End Sub
    ''' <summary>
    ''' Runs on every request, postbacks included. Only the repeater binding and the button
    ''' visibility happen each time; form filling is guarded by Not IsPostBack, so a user's edits
    ''' survive a postback.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Called before any query on the page runs.
        ubb.cms_anquan()

        If ubb.query_string("codeout_id") <> "" And Not IsPostBack Then
            ' Val turns a non-numeric codeout_id into 0. The loop joins every column of the row,
            ' in select * order, with a leading "|": for a row a,b,c it builds "|a|b|c", and
            ' Remove(0,1) leaves "a|b|c" in class_code, which code_come_Click later reads back by
            ' position.
            dim codeout as Datatable=ubb.tables("select * from wn_diyclass where class_id=" & Val(ubb.query_string("codeout_id")))
            If codeout.Rows.Count > 0 Then
            dim fzf as string=""
            for i as integer=0 to codeout.Columns.Count-1
                ' Each | inside a stored value adds an extra piece, shifting the positions that
                ' code_come_Click reads.
                fzf=fzf & "|" & codeout.Rows(0).Item(i)
            next
            class_code.Text=fzf.Remove(0,1)
            End If
        end If  
       
        ' Rebound on every load so the list reflects inserts, updates and deletes once their
        ' redirects come back here.
        Dim diyclass_dr As DataTable = ubb.tables("select * from wn_diyclass order by class_id desc")
        diyclass_data.datasource = diyclass_dr
        diyclass_data.databind()
        ' Edit mode needs both update=True and a non-empty id; otherwise only the add button is
        ' shown.
        If ubb.query_string("update") = "True" And ubb.query_string("id") <> "" Then
            If Not IsPostBack Then
                Dim dr As DataTable = ubb.tables("select * from wn_diyclass where class_id=" & Val(ubb.query_string("id")))
                ' Response.Redirect ends the response, so the row reads below are reached only
                ' when the row exists.
                If dr.Rows.Count = 0 Then Response.Redirect("admin_diyclass.aspx")
                class_name.text = dr.rows(0).item("class_name")
                class_LoseHtml.text = dr.rows(0).item("class_LoseHtml")
                class_config.text = dr.rows(0).item("class_config")
                ' class_code is saved through ubb.nbb and shown again through ubb.fnbb.
                class_code.text = ubb.fnbb(dr.rows(0).item("class_code"))
                class_item.Text = dr.rows(0).item("class_item")
                class_count.text = dr.rows(0).item("class_count")
                class_timesing.text = dr.rows(0).item("class_timesing")
                class_sqlsing.text = dr.rows(0).item("class_sqlsing")
                class_jsnumber.text = dr.rows(0).item("class_jsnumber")
                ' On a fresh load the category list is empty, so it must be rebuilt for the saved
                ' source before the stored category can be selected below.
                select case dr.rows(0).item("class_item")
                    Case "wn_new"
                        class_category.Visible = True
                        class_category.Items.Clear()
                        class_category.Items.Insert(0, New ListItem("所有类别", "所有类别"))
                        ' Each |-separated piece of the file is read as "text,value". The fixed
                        ' first entry takes position 0, so piece i lands at position i+1.
                        Dim catgory() As String = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
                        ' A piece without a comma makes catgory_2(1) throw. The Catch writes a
                        ' notice and keeps the items added so far.
                        Try
                            For i As Integer = 0 To catgory.Length - 1
                                Dim catgory_2() As String = catgory(i).Split(",")
                                class_category.Items.Insert(i + 1, New ListItem(catgory_2(0), catgory_2(1)))
                            Next
                        Catch ex As Exception
                            Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
                        End Try
                    Case "wn_cp"
                        class_category.Visible = True
                        class_category.Items.Clear()
                        class_category.DataSource = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei order by cp_lei_id asc")
                        class_category.DataTextField = "cp_lei_bt"
                        class_category.DataValueField = "cp_lei_id"
                        class_category.DataBind()
                        ' For products the catch-all entry is appended after the bound categories,
                        ' unlike the news list, where it comes first.
                        class_category.Items.Add("所有类别")
                End Select
                ' Selects the item whose value equals the saved category.
                class_category.Text = dr.rows(0).item("class_category")
            End If
            update_class_ok.visible = True
            diy_class_ok.visible = False
        Else
            update_class_ok.visible = False
            diy_class_ok.visible = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same checks as diy_class_ok_Click, then overwrites the row whose class_id is Val
    ''' of the id query value; a missing or non-numeric id gives 0.
    ''' </summary>
    Protected Sub update_class_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_class_ok.Click
        If class_name.Text = "" Or class_code.Text = "" Or class_item.Text = "-1" Or class_count.Text = "0" Or class_timesing.Text = "" Then
            Response.Write("<script>alert('样式标题，显示参数，显示条数与样式代码不能为空，请修正后重试！');history.back();</script>")
            Response.End()
        Else
            ubb.sql_execute("update wn_diyclass set class_name='" & ubb.nbb(class_name.Text) & "',class_LoseHtml='" & class_LoseHtml.Text.Replace("'", "''") & "',class_code='" & ubb.nbb(class_code.Text) & "',class_item='" & ubb.nbb(class_item.Text) & "', class_category='" & ubb.nbb(class_category.Text) & "', class_count='" & ubb.nbb(class_count.Text) & "', class_sqlsing='" & ubb.nbb(class_sqlsing.Text) & "',class_config='" & class_config.Text.Replace("'", "''") & "',class_timesing='" & ubb.nbb(class_timesing.Text) & "',class_jsnumber='" & class_jsnumber.Text.Replace("'", "''") & "' where class_id=" & Val(ubb.query_string("id")))
            Response.Write("<script>alert('自定义样式修改成功！');document.location.href='admin_diyclass.aspx';</script>")
            Response.End()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every checked row in one ubb.sql_execute call.
    ''' </summary>
    Protected Sub new_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_quantity_delete.Click
        ' Checkboxes sharing the name checkbox_diyclass post their values comma-joined. With 3 and
        ' 7 checked, the loop builds "▓delete from  wn_diyclass where class_id=3▓delete from
        ' wn_diyclass where class_id=7", and Remove(0,1) drops the leading ▓.
        If Request.Form("checkbox_diyclass") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("checkbox_diyclass").Split(",").Length - 1
                Dim dr As New DataTable
                sql_commandtext+= "▓delete from  wn_diyclass where class_id=" & Val(Request.Form("checkbox_diyclass").Split(",")(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0,1))
        End If
        ' Runs whether or not anything was checked, reloading the list.
        Response.Redirect("admin_diyclass.aspx")
    End Sub


    ''' <summary>
    ''' Sets up the form for the chosen source: the category list, the query fragment and, outside
    ''' edit mode, a template listing that source's tags.
    ''' </summary>
    Protected Sub class_item_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles class_item.SelectedIndexChanged
        If class_item.Text <> "-1" Then
            Dim item As String = class_item.Text
            Select Case item
                Case "wn_new"
                    class_category.Visible = True
                    class_category.Items.Clear()
                    class_category.Items.Insert(0, New ListItem("所有类别", "所有类别"))
                    Dim catgory() As String = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
                    Try
                        For i As Integer = 0 To catgory.Length - 1
                            Dim catgory_2() As String = catgory(i).Split(",")
                            class_category.Items.Insert(i + 1, New ListItem(catgory_2(0), catgory_2(1)))
                        Next
                    Catch ex As Exception
                        Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
                    End Try
                    ' class_sqlsing always gets the fragment fixed for this source, a sort clause
                    ' or a filter plus sort. class_code gets the tag help text only outside edit
                    ' mode, so a saved template is not replaced.
                    class_sqlsing.Text = "order by new_id desc"
                    If ubb.query_string("update") <> "True" Then
                        class_code.Text = "<P>文章调用标签有：</P><P>[附加表单,选项名称]  [附加类别]  [分类名称]  [标题]  [作者]  [时间]  [点击]  values  [图片]  [链接字符]  [链接]  [/链接]</P><P>[链接]开始必须要以[/链接]作为结束如：[链接]红鹦鹉网站管理系统[/链接]</P>"
                    End If
                Case "wn_cp"
                    class_category.Visible = True
                    class_category.Items.Clear()
                    Dim cp_lei_dr As DataTable = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei order by cp_lei_id asc")
                    class_category.DataSource = cp_lei_dr
                    class_category.DataTextField = "cp_lei_bt"
                    class_category.DataValueField = "cp_lei_id"
                    class_category.DataBind()
                    class_category.Items.Add("所有类别")
                    class_category.Dispose()
                    class_sqlsing.Text = "order by cp_id desc"
                    If ubb.query_string("update") <> "True" Then
                        class_code.Text = "<P>商品调用标签有：</P><P>[标题]  [成色]  [货号]  [图片]  [运费]  [价格]  values  [购买]  [/购买]  [链接字符]  [链接]  [/链接]</P><P>[链接]开始必须要以[/链接]作为结束如：[链接]红鹦鹉网站管理系统[/链接]，[购买]标签使用和[链接]一样</P>"
                    End If
                ' Sources other than news and products take no category, so the list is hidden and
                ' emptied.
                Case "wn_wz"
                    class_category.Visible = False
                    class_category.Items.Clear()
                    class_sqlsing.Text = "and wz_index='True' order by wz_orderby asc"
                    If ubb.query_string("update") <> "True" Then
                        class_code.Text = "<P>资讯调用标签有：</P><P>[标题]  [图片]  values  [链接字符]  [链接]  [/链接]</P><P>[链接]开始必须要以[/链接]作为结束如：[链接]红鹦鹉网站管理系统[/链接]</P>"
                    End If
                Case "wn_nav"
                    class_category.Visible = False
                    class_category.Items.Clear()
                    class_sqlsing.Text = "and n_fid=0 order by n_px asc"
                    If ubb.query_string("update") <> "True" Then
                        class_code.Text = "<P>导航调用标签有：</P><P>[链接字符]  [子链接字符]  [导航]  [链接]  [/链接]  [子导航]</P><P>[链接]开始必须要以[/链接]作为结束如：[链接]红鹦鹉网站管理系统[/链接]</P>"
                    End If
                Case "news_category"
                    class_category.Visible = False
                    class_category.Items.Clear()
                    class_sqlsing.Text = "and new_lei_fid=0 order by new_lei_px asc"
                    If ubb.query_string("update") <> "True" Then
                        class_code.Text = "<P>文章分类调用标签有：</P><P>[链接字符]  [标题]  [链接]  [/链接]</P><P>[链接]开始必须要以[/链接]作为结束如：[链接]红鹦鹉网站管理系统[/链接]</P>"
                    End If
                Case "shop_category"
                    class_category.Visible = False
                    class_category.Items.Clear()
                    class_sqlsing.Text = "and cp_lei_fid=0 order by cp_lei_px asc"
                    If ubb.query_string("update") <> "True" Then
                        class_code.Text = "<P>商品分类调用标签有：</P><P>[链接字符]  [子链接字符]  [标题]  [链接]  [/链接]  [子标题]</P><P>[链接]开始必须要以[/链接]作为结束如：[链接]红鹦鹉网站管理系统[/链接]</P>"
                    End If
                Case "wn_bbs_text"
                    class_category.Visible = False
                    class_category.Items.Clear()
                    class_sqlsing.Text = "and bbs_text_lei_uid=0 order by bbs_text_id asc"
                    If ubb.query_string("update") <> "True" Then
                        class_code.Text = "<P>论坛主题调用标签有：</P><P>[作者]  [标题]  [附加类别]  values  [时间]  [点击]  [链接字符]  [链接]  [/链接]  </P><P>[链接]开始必须要以[/链接]作为结束如：[链接]红鹦鹉网站管理系统[/链接]</P>"
                    End If
            End Select
        Else
            ' With no source selected, the category list is hidden and emptied; class_sqlsing and
            ' class_code keep their current text.
            class_category.Visible = False
            class_category.Items.Clear()
        End If
    End Sub


    ''' <summary>
    ''' Imports a style from export text pasted into class_code. Fields are filled by position, not
    ''' by name.
    ''' </summary>
    Protected Sub code_come_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles code_come.Click
        Dim liantou() As String = class_code.Text.Split("|")
        ' At least 12 pieces are needed because index 11 is read; pieces 0 and 10 are not used.
        If liantou.Length < 12 Then
            Response.Write("<script>alert('导入代码格式不正确，请检查后重试！');</script>")
            Exit Sub
        End If
        ' Positions map as 1 name, 2 template, 3 source, 4 category, 5 count, 6 query fragment, 7
        ' LoseHtml, 8 config, 9 timesing and 11 jsnumber.
        class_name.Text = liantou(1)
        ' class_code has already been split, so overwriting it replaces the pasted export with the
        ' template piece alone.
        class_code.Text = liantou(2)
        class_item.Text = liantou(3)
        Dim strConnection As String = liantou(3)
        Select Case strConnection
            Case "wn_new"
                class_category.Visible = True
                class_category.Items.Clear()
                ' Here the catch-all entry is added first and each category is inserted at i ahead
                ' of it, so it ends up last, unlike the news list in Page_Load.
                class_category.Items.Add("所有类别")
                Dim catgory() As String = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
                Try
                    For i As Integer = 0 To catgory.Length - 1
                        Dim catgory_2() As String = catgory(i).Split(",")
                        class_category.Items.Insert(i, New ListItem(catgory_2(0), catgory_2(1)))
                    Next
                Catch ex As Exception
                    Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
                End Try
            Case "wn_cp"
                class_category.Visible = True
                class_category.Items.Clear()
                class_category.DataSource = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei order by cp_lei_id asc")
                class_category.DataTextField = "cp_lei_bt"
                class_category.DataValueField = "cp_lei_id"
                class_category.DataBind()
                class_category.Items.Add("所有类别")
        End Select
        ' Setting Text throws when no item has that value, as with an empty list for sources
        ' without categories. The empty Catch leaves the category unselected and the import
        ' continues.
        Try
            class_category.Text = liantou(4)
        Catch ex As Exception

        End Try
        class_count.Text = liantou(5)
        class_sqlsing.Text = liantou(6)
        class_LoseHtml.Text = liantou(7)
        class_config.Text = liantou(8)
        class_timesing.Text = liantou(9)
        class_jsnumber.Text = liantou(11)
    End Sub
End Class
