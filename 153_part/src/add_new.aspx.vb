Imports System.Data
Imports System.IO
Imports System.Data.OleDb
Imports System.Web.UI.WebControls

Partial Class admin_add_new
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper instance; every query, config read, text conversion and the access check on
    ''' this page go through it.
    ''' </summary>
    Public ubb As New functionubb
    '禁用下拉菜单的分类
    Sub DisAbleDropDownListItem(ByVal ddl As DropDownList)
        '禁用指定的下拉菜单项
        Dim li As ListItem
        ' ListItem attributes are not kept in view state, so this runs on every request and marks
        ' each item whose value is "False" as disabled in the rendered HTML.
        For Each li In ddl.Items
            If li.Value = "False" Then
                li.Attributes.Add("disabled", "disabled")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds input HTML for an extra form field; each control is named and given the id
    ''' "form_text_" &amp; id, which is the name the save handler reads back with Request.Form.
    ''' </summary>
    Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal id As String, ByVal values As String) As String
        form_replace_text = a
        '文本单行
        form_replace_text = form_replace_text.Replace("文本单行", "<input type=""text"" name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        '文本多行
        form_replace_text = form_replace_text.Replace("文本多行", "<textarea name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""></textarea>")
        '文本密码
        form_replace_text = form_replace_text.Replace("文本密码", "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""password"" style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        '转数组
        Dim values_s() As String = values.Split(";") '默认值
        ' Unlike the three text keywords above, which are replaced anywhere inside the string, the
        ' list types apply only when the whole input is exactly the keyword. Example: values "a;b"
        ' gives a select with the options a and b. An empty values string still yields one empty
        ' option, because Split returns one empty element.
        If form_replace_text = "拉下菜单" Then
            Dim route As String = "<select name=""form_text_" & id & """ id=""form_text_" & id & """>"
            For i As Integer = 0 To values_s.Length - 1
                route &= "<option>" & values_s(i) & "</option>"
            Next
            route &= "</select>"
            form_replace_text = form_replace_text.Replace("拉下菜单", route)
        End If
        '单选菜单
        If form_replace_text = "单选菜单" Then
            Dim route As String = ""
            For i As Integer = 0 To values_s.Length - 1
                ' All radios share one name, so the browser lets only one be chosen; each value is
                ' used as both the submitted value and the visible label.
                route &= "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & values_s(i) & """>" & values_s(i) & "  "
            Next
            form_replace_text = form_replace_text.Replace("单选菜单", route)
        End If
        '多选菜单
        If form_replace_text = "多选菜单" Then
            Dim route As String = ""
            For i As Integer = 0 To values_s.Length - 1
                ' Checkboxes share one name, so several checked values arrive in Request.Form as a
                ' single comma-joined string.
                route &= "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & values_s(i) & """>" & values_s(i) & "  "
            Next
            form_replace_text = form_replace_text.Replace("多选菜单", route)
        End If
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' cms_anquan runs on every load, postbacks included; the category and survey lists are
        ' built only on the first request and kept by view state afterwards.
        ubb.cms_anquan() : If Not Page.IsPostBack Then
            ' The placeholder's value "False" is what the save check and the change handler treat
            ' as "no category chosen", and it also makes the item disabled.
            add_new_lei.Items.Insert(0, New ListItem("请选择文章的分类", "False"))
            Dim news_catgory_string As String = ubb.request_file("../web_xml/news_catgory.xml")
            ' Records are separated by "|" and fields by ",": display text, id, then a flag.
            Dim news_catgory_h() As String = news_catgory_string.Split("|")
            Try
                For i As Integer = 0 To news_catgory_h.Length - 1
                    ' A record with fewer than three fields (including the single empty record
                    ' from an empty file) throws here. The catch shows the sync message, and any
                    ' items added before the failure remain.
                    Dim route As String() = news_catgory_h(i).Split(",")
                    add_new_lei.Items.Add(route(0))
                    ' Example: "News,3,True" adds News with value 3, while "Topics,4,False" gets
                    ' value "False", so it is disabled and cannot be saved under.
                    If route(2) = "False" Then
                        add_new_lei.Items(add_new_lei.Items.Count - 1).Value = route(2)
                    Else
                        add_new_lei.Items(add_new_lei.Items.Count - 1).Value = route(1)
                    End If
                Next
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try
            '同步分类列表(OK)
            add_new_imageurl.Text = "</td></tr><tr><td align=center bgcolor=#F6F6F6 height=30><span class=hongse12>上传图片：</span></td><td><span class=hongse12>* 图片不能大于500KB，必须是 JPG 或 GIF 格式</span><br/>"
            '文章图片
            new_diaocha.DataSource = ubb.tables("select wn_dc_bt,wn_dc_id from wn_new_dc where wn_dc_fid=0")
            ' Only surveys with wn_dc_fid=0 are listed; the title is shown and the id becomes the
            ' value stored with the article.
            new_diaocha.DataTextField = "wn_dc_bt"
            new_diaocha.DataValueField = "wn_dc_id"
            new_diaocha.DataBind() '绑定数据
            '文章调查
        End If
        ' Outside the IsPostBack block because the disabled attributes must be re-added on every
        ' render.
        DisAbleDropDownListItem(add_new_lei)
    End Sub

    Protected Sub add_new_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_new_ok.Click
        Dim logo As New Object
        ' Validation flag; each failed check below writes an alert that sends the browser back,
        ' ends the response and clears the flag so later steps are skipped.
        logo = (True) '成功验证开关
        ' For the category list, Text returns the selected value, so "False" covers both the
        ' placeholder and a disabled category.
        If add_new_bt.Text = "" Or add_new_nr.Text = "" Or add_new_lei.Text = "False" Or add_new_browse_jifen.Text = "" Then '判断必填项是否已填写
            Response.Write("<script>alert('有必填项未填，请修正后重试！');history.back();</script>")
            Response.End()
            logo = (False)
        End If
        ' These stay unset unless the picture box is checked; loadimg is set to "False" later for
        ' articles without a picture.
        Dim Extension As String
        Dim file_len As Integer
        Dim loadimg As String
        If logo = (True) And add_new_tw.Checked = True Then '判断是否 添加图片
            Dim file As String = add_new_image.FileName
            Extension = Path.GetExtension(file) '图片扩展名
            file_len = add_new_image.PostedFile.ContentLength '获取图片大小
            ' Stored name = timestamp prefix + the digits of Rnd() after "0." + "_" + the original
            ' name, with all spaces removed. Example: Rnd 0.7055475 gives "7055475", and "my
            ' pic.jpg" becomes "...-7055475_mypic.jpg".
            loadimg = Replace(DateTime.Now.ToString("MM-dd-HH-mm-ss-yyyy-") & Rnd().ToString.Substring(2) & "_" & file, " ", "") '防止重名
        End If
        ' ContentLength is 0 when no file was chosen.
        If logo = (True) And add_new_tw.Checked = True And file_len = 0 Then '判断图片是否选择
            Response.Write("<script>alert('请选择正确的图片路径！');history.back();</script>")
            Response.End()
            logo = (False)
        End If
        ' The limit is 500000 bytes, a little under 500 KiB; 500000 passes and 500001 is rejected.
        If logo = (True) And add_new_tw.Checked = True And file_len > 500000 Then '判断上传图片的大小是否符合要求
            Response.Write("<script>alert('上传的图片不能大于500KB！');history.back();</script>")
            Response.End()
            logo = (False)
        End If
        If logo = (True) And add_new_tw.Checked = True Then
            ' The comparison is exact: ".Jpg" and ".jpeg" are rejected.
            If Extension = ".jpg" Or Extension = ".JPG" Or Extension = ".gif" Or Extension = ".GIF" Then '验证文件类型
            Else
                Response.Write("<script>alert('上传的图片文件格式不正确，必须是 JPG 或 GIF 格式！');history.back();</script>")
                Response.End()
                logo = (False)
            End If
        End If
        If logo = (True) And add_new_tw.Checked = True Then '上传文章图片
            ' The original is saved first, because the thumbnail is generated from that saved
            ' file.
            add_new_image.SaveAs(Server.MapPath("../file_newsimages/" & loadimg))
            Dim file_newsimages_nowfile As String = Server.MapPath("../file_newsimages/" & loadimg) '当前文件
            Dim pz_newpx As Integer = ubb.xml_tables("web_config.xml", "pz_newpx") '宽
            Dim pz_newheightpx As Integer = ubb.xml_tables("web_config.xml", "pz_newheightpx") '高
            Dim pz_newfs As String = ubb.xml_tables("web_config.xml", "pz_newfs") '生成方式
            Dim nowphoto As String = Server.MapPath("../file_newsimages/sl/" & loadimg) '生成文件
            ' The thumbnail goes under sl/ with the same name, sized and built from the width,
            ' height and mode set in web_config.xml.
            functionubb.MakeThumbnail(file_newsimages_nowfile, nowphoto, pz_newpx, pz_newheightpx, pz_newfs) '生成缩略图
        End If
        If logo = (True) Then
            ' "False" is the stored sentinel for "no picture", just as it is for an empty URL on
            ' the next line.
            If add_new_tw.Checked = False Then loadimg = "False"
            Dim new_url As String = "False" : If add_new_url.Text <> "" Then new_url = add_new_url.Text
            Dim new_nr As String = add_new_nr.Text : If loadwebfile.Checked = True Then new_nr = ubb.loadwebimg(new_nr)
            Dim new_annex_form As String = ""
            ' Extra fields are collected only when the parrot_form switch is "True" and the
            ' selected category supplied a form definition.
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" And news_annex_string.Text <> "" Then '获取附加表单
                Dim news_annex() As String = news_annex_string.Text.ToString.Split("|")
                For i As Integer = 0 To news_annex.Length - 1
                    ' Definition entry i pairs its first comma field with the posted "form_text_"
                    ' & i. Example: "Size,文本单行|Colour,单选菜单" with posts "L" and "red" builds
                    ' "‖Size∷L‖Colour∷red". Spaces are then stripped and the leading ‖ is removed.
                    new_annex_form &= "‖" & news_annex(i).Split(",")(0) & "∷" & Request.Form("form_text_" & i)
                Next
                '通历获取表单，合并存储
                new_annex_form = ubb.nbb(new_annex_form.Replace(" ", "").Remove(0, 1))
            End If
            ' Author is fixed to admin and the status to 已审, so articles added here need no
            ' review. Checkbox states are stored as "True"/"False" text, and the points field goes
            ' through Val, so "12abc" becomes 12 and "" becomes 0.
            ubb.sql_execute("insert into wn_new(new_Author,new_diaocha,new_url,new_bt,new_catgory,new_bt_color,new_flei,new_tw,new_ghost,new_top,new_pl,new_image,new_verify,new_nr,new_jsplay,new_jspage,new_browse_lei,new_browse,new_browse_jifen,new_keywords,new_description,new_annex,new_annex_style)values('admin','" & Replace(new_diaocha.Text, "'", "''") & "','" & ubb.nbb(new_url) & "','" & ubb.nbb(add_new_bt.Text) & "','" & ubb.nbb(add_new_catgory.Text) & "','" & Replace(add_new_bt_color.Text, "'", "''") & "','" & Replace(add_new_lei.Text, "'", "''") & "','" & add_new_tw.Checked & "','" & add_new_ghost.Checked & "','" & add_new_top.Checked & "','" & add_new_pl.Checked & "','" & Replace(loadimg, "'", "''") & "','已审','" & ubb.nbb(new_nr) & "','" & add_new_js.Checked & "','" & add_new_jspage.Checked & "','" & Replace(add_new_browse_lei.Text, "'", "''") & "','" & ubb.nbb(add_new_browse.Text) & "'," & Val(add_new_browse_jifen.Text) & ",'" & ubb.nbb(add_new_keywords.Text) & "','" & ubb.nbb(add_new_description.Text) & "','" & Replace(new_annex_form, "'", "''") & "','" & Replace(add_new_annex_style.Text, "'", "''") & "')")
            '事件执行
            add_new_ts.Text = "你已经成功添加一篇文章"
            add_new_bt.Text = ""
            ' After saving, the content box is refilled with the chosen category's template; this
            ' expects that category row to exist.
            add_new_nr.Text = ubb.tables("select new_lei_formwork from wn_new_lei where new_lei_id=" & Val(add_new_lei.Text)).Rows(0).Item("new_lei_formwork")
            add_new_url.Text = ""
            add_new_keywords.Text = ""
            add_new_description.Text = ""
            add_new_browse.Text = ""
            ' Fields are reset to their defaults (0 points, black title) for the next article,
            ' while the category stays selected.
            add_new_browse_jifen.Text = 0
            add_new_bt_color.Text = "#000000"
        End If
    End Sub

    Protected Sub add_new_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_new_lei.SelectedIndexChanged
        ' Choosing the placeholder disables the save button and hides the picture controls, which
        ' is what the else branch does.
        If add_new_lei.Text <> "False" Then
            Dim new_lei As New DataTable
            new_lei = ubb.tables("select new_lei_id,new_lei_catgory,new_lei_photo,new_lei_formwork,new_lei_annex from wn_new_lei where new_lei_id=" & Val(add_new_lei.Text) & " order by new_lei_px asc")
            ' Photo categories show the upload controls and check add_new_tw, which makes the
            ' click handler run the whole image validation.
            If new_lei.Rows(0).Item("new_lei_photo") = True Then
                add_new_image.Visible = True
                add_new_imageurl.Visible = True
                add_new_ghost.Visible = True
                add_new_tw.Checked = True '上传图片
            Else
                add_new_image.Visible = False
                add_new_imageurl.Visible = False
                add_new_tw.Checked = False
                add_new_ghost.Visible = False
                add_new_ghost.Checked = False
            End If
            ' The template is inserted only into empty content, so switching category never
            ' overwrites typed text.
            If new_lei.Rows(0).Item("new_lei_formwork") <> "" And add_new_nr.Text = "" Then
                add_new_nr.Text = new_lei.Rows(0).Item("new_lei_formwork")
            Else
                ' Without a template, photo categories get the picture marker in empty content,
                ' and non-photo categories have the marker removed.
                If add_new_image.Visible = True And add_new_nr.Text = "" Then add_new_nr.Text = "[!--文章图片--!]"
                If add_new_image.Visible = False And add_new_nr.Text.Contains("[!--文章图片--!]") Then add_new_nr.Text = add_new_nr.Text.Replace("[!--文章图片--!]", "")
            End If
            '文章模板
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                ' new_lei_annex holds a form id; an empty value or "False" means no extra form.
                If new_lei.Rows(0).Item("new_lei_annex") <> "" And new_lei.Rows(0).Item("new_lei_annex") <> "False" Then
                    ' The count check comes first so that the next line's Rows(0) only runs when
                    ' the form exists.
                    If ubb.scalar("select count(*) from wn_form where form_id =" & new_lei.Rows(0).Item("new_lei_annex")) > 0 Then
                        ' The definition is kept in news_annex_string, which the save handler
                        ' splits to read the posted fields.
                        news_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & new_lei.Rows(0).Item("new_lei_annex")).rows(0).item("form_from")
                    Else
                        news_annex_string.Text = ""
                    End If
                Else
                    news_annex_string.Text = ""
                End If
            End If
            '获取附加表单
            If new_lei.Rows(0).Item("new_lei_catgory") <> "" Then
                ' Sub-categories are "|"-separated; clearing first stops repeated changes from
                ' piling up items.
                Dim new_lei_ls() As String = new_lei.Rows(0).Item("new_lei_catgory").Split("|")
                add_new_catgory.Items.Clear()
                add_new_catgory.Visible = True
                For i As Integer = 0 To new_lei_ls.Length - 1
                    add_new_catgory.Items.Add(new_lei_ls(i))
                Next
            Else
                add_new_catgory.Items.Clear()
                add_new_catgory.Visible = False
            End If
            '文章分类
            add_new_ok.Enabled = True
        Else
            ' Same reset as a non-photo category, plus saving is blocked until a real category is
            ' chosen.
            add_new_ok.Enabled = False
            add_new_image.Visible = False
            add_new_imageurl.Visible = False
            add_new_tw.Checked = False
            add_new_ghost.Visible = False
            add_new_ghost.Checked = False
        End If
        '连动异步
    End Sub

End Class
