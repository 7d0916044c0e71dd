Imports System.Data
Imports System.Web
Imports System.Web.Caching
Imports System
Imports System.Data.OleDb
Imports System.IO
Imports System.Web.UI.Page
Imports System.Web.HttpContext
Imports System.Web.HttpApplication
Imports System.Web.UI.WebControls

''' <summary>
''' Edit page for a logged-in user's own article. Page_Load fills the form on the first request and
''' re-marks the category choices on every request. The category drop-down's change handler rebuilds
''' the dependent controls. The save button validates the input, replaces the image if a new one was
''' sent, and writes all fields back in one update.
''' </summary>
Public Class user_user_up_news
    Inherits System.Web.UI.Page
    Protected WithEvents up_new_lei As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents up_new_tw As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents up_new_image2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents up_new_image As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents update_new_catgory As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents update_new_bt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_js As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents up_new_jspage As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents up_new_pl As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents up_new_keywords As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_description As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents news_annex_string As Global.System.Web.UI.WebControls.Label
    Protected WithEvents update_new_nr As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_browse As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_browse_jifen As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_new_browse_lei As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents update_new_ok As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' Shared helper used for every database query, query-string read, XML config lookup and text
    ''' encoding on this page.
    ''' </summary>
    Public ubb As New functionubb
    Dim new_lei_id As String = "", lei_pag_name As String = "", lei_pag() As String
    Dim new_lei_system_tb As DataTable
    ''' <summary>
    ''' Holds the article row loaded in Page_Load on every request. The save handler reads new_flei,
    ''' new_toptime and new_colortime from it, so Page_Load must run before that handler.
    ''' </summary>
    Public up_news_text_tb As DataTable
    ''' <summary>
    ''' Adds a disabled attribute to each item whose value is "False" (the placeholder and
    ''' categories flagged False in the XML) or that list_contains does not find in catgory.
    ''' Page_Load passes a comma-joined id list such as ",3,7,2".
    ''' </summary>
    Sub DisAbleDropDownListItem(ByVal ddl As DropDownList, ByVal catgory As String)
        For Each itm As ListItem In ddl.Items
            If itm.Value = "False" Or Not ubb.list_contains(catgory, itm.Value) Then
                itm.Attributes.Add("disabled", "disabled")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns a field-type marker in a into HTML controls named form_text_&lt;id&gt;. The three text
    ''' markers (single-line, multi-line, password) are replaced as substrings. The three menu
    ''' markers are expanded only when a is exactly that marker. The password input ignores values.
    ''' </summary>
    Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal id As String, ByVal items As String, ByVal values As String) As String
        a = a.Replace("文本单行", "<input type=""text"" name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc"" value=""" & values & """/>")
        a = a.Replace("文本多行", "<textarea name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc"">" & values & "</textarea>")
        a = a.Replace("文本密码", "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""password"" style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        ' Menu choices are separated by ';'. With items "A;B;C" and values "B", the drop-down
        ' marks only B as selected. An empty items string yields one empty choice.
        Dim arr() As String = items.Split(";")

        If a = "拉下菜单" Then
            Dim str As String = "<select name=""form_text_" & id & """ id=""form_text_" & id & """>"
            ' The drop-down, radio and checkbox branches all use exact string equality, so only
            ' one choice can be pre-selected, even for checkboxes.
            For i = 0 To arr.Length - 1
                If arr(i) = values Then
                    str = str & "<option selected=""True"">" & arr(i) & "</option>"
                Else
                    str = str & "<option>" & arr(i) & "</option>"
                End If
            Next
            str = str & "</select>"
            a = a.Replace("拉下菜单", str)
        End If

        If a = "单选菜单" Then
            Dim str As String = ""
            For i = 0 To arr.Length - 1
                If arr(i) = values Then
                    str = str & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & arr(i) & """ checked=""checked"">" & arr(i) & "  "
                Else
                    str = str & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & arr(i) & """ >" & arr(i) & "  "
                End If
            Next
            a = a.Replace("单选菜单", str)
        End If

        If a = "多选菜单" Then
            Dim str As String = ""
            For i = 0 To arr.Length - 1
                If arr(i) = values Then
                    str = str & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & arr(i) & """ checked=""checked"">" & arr(i) & "  "
                Else
                    str = str & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & arr(i) & """ >" & arr(i) & "  "
                End If
            Next
            a = a.Replace("多选菜单", str)
        End If
        Return a
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Anonymous visitors get an alert and a redirect of the top frame to the login page, and
        ' the request ends there.
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
        ' Only the article's author may edit it: new_Author must equal the URL-decoded session
        ' user name. Val turns a non-numeric update_id into 0. Other users are sent back to the
        ' list with its search and page parameters kept.
        If ubb.tables("select new_Author from wn_new where new_id=" & Val(ubb.query_string("update_id"))).rows(0).item("new_Author") <> (Server.UrlDecode(Session("user_name"))) Then
            Response.Redirect("user_news.aspx?sou=" & Server.UrlEncode(ubb.query_string("sou")) & "&sou_flei=" & Server.UrlEncode(ubb.query_string("sou_flei")) & "&sou_zlei=" & Server.UrlEncode(ubb.query_string("sou_zlei")) & "&page_ye=" & ubb.query_string("page_ye") & "")
        End If
        up_news_text_tb = ubb.tables("select new_bt,new_catgory,new_nr,new_jsplay,new_jspage,new_tw,new_pl,new_image,new_flei,new_zlei,new_browse_lei,new_browse,new_browse_jifen,new_keywords,new_description,new_annex,new_toptime,new_colortime from wn_new where new_id=" & Val(ubb.query_string("update_id")))

        ' The ids of categories whose new_lei_tougao is at or below the session's user_catgory_id
        ' are joined with leading commas. new_lei_tougao is compared as text.
        Dim news_browse_lei_tb As DataTable = ubb.tables("select new_lei_id from wn_new_lei where new_lei_tougao  <= '" & Session("user_catgory_id") & "'")
        Dim new_browse_lei_string As String = ""
        For new_i = 0 To news_browse_lei_tb.Rows.Count - 1
            new_browse_lei_string = new_browse_lei_string & "," & news_browse_lei_tb.Rows(new_i).Item("new_lei_id")
        Next
        ' The user's grade is appended to the id list, so category rows 3 and 7 with grade 2 give
        ' ",3,7,2". This string decides which drop-down items stay enabled.
        Dim new_browse_string As String = new_browse_lei_string & "," & ubb.tables("select user_grade from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'").rows(0).item("user_grade")
        ' Fields are filled only on the first request, so a postback keeps the user's edits
        ' instead of the stored values.
        If IsPostBack = False Then
            update_new_bt.Text = ubb.fnbb(up_news_text_tb.Rows(0).Item("new_bt"))
            update_new_nr.Text = up_news_text_tb.Rows(0).Item("new_nr")
            up_new_js.Checked = up_news_text_tb.Rows(0).Item("new_jsplay")
            up_new_jspage.Checked = up_news_text_tb.Rows(0).Item("new_jspage")
            up_new_tw.Checked = up_news_text_tb.Rows(0).Item("new_tw")
            up_new_pl.Checked = up_news_text_tb.Rows(0).Item("new_pl")
            up_new_browse.Text = up_news_text_tb.Rows(0).Item("new_browse")
            up_new_browse_jifen.Text = up_news_text_tb.Rows(0).Item("new_browse_jifen")
            up_new_keywords.Text = up_news_text_tb.Rows(0).Item("new_keywords")
            up_new_description.Text = up_news_text_tb.Rows(0).Item("new_description")
            ' Setting Text on a DropDownList selects the item whose value matches.
            up_new_browse_lei.Text = up_news_text_tb.Rows(0).Item("new_browse_lei")


            ' The upload control and the current-image label are shown only when the article is
            ' marked as having a picture.
            If up_new_tw.Checked = True Then

                up_new_image.Visible = True
                up_new_image2.Visible = True
            Else

                up_new_image.Visible = False
                up_new_image2.Visible = False
            End If
            ' A stored image name of "False" means no image exists yet. Both label texts close the
            ' current table row and open the cell that holds the upload control.
            If up_news_text_tb.Rows(0).Item("new_image") = "False" Then
                up_new_image2.Text = " <tr><td height=30 align=center bgcolor=#F6F6F6 class=string_12>当前图片：</td><td><span class=string_12_FF0000>当前还没有隶属此文章的图片，请上传图片！注意图片不能大于500KB，必须是 JPG 或 GIF 格式</span></span></td></tr></td></tr><tr><td align=center bgcolor=#F6F6F6 height=30><span class=string_12>上传图片：</span></td><td>"
            Else
                up_new_image2.Text = " <tr><td height=30 align=center bgcolor=#F6F6F6 class=string_12>当前图片：</td><td><span class=string_12_FF0000>" & up_news_text_tb.Rows(0).Item("new_image") & "</span></span></td></tr></td></tr><tr><td align=center bgcolor=#F6F6F6 height=30><span class=string_12>上传图片：</span></td><td>"
            End If
            ' The placeholder's value "False" means DisAbleDropDownListItem always disables it.
            up_new_lei.Items.Insert(0, New ListItem("请选择文章的分类", "False"))
            ' The XML file holds '|'-separated entries, each "name,id,flag". "News,5,True" adds
            ' item News with value 5. "Group,6,False" gets value "False" and so becomes a disabled
            ' heading.
            Dim new_lei_String() As String = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
            Try


                For xux = 0 To new_lei_String.Length - 1
                    Dim lei_start_string() As String = new_lei_String(xux).Split(",")
                    ' An entry with fewer than three fields throws here. The catch below shows the
                    ' resync message, and items inserted before that entry stay in the list.
                    If lei_start_string(2) = "False" Then
                        up_new_lei.Items.Insert(xux + 1, New ListItem(lei_start_string(0), lei_start_string(2)))
                    Else
                        up_new_lei.Items.Insert(xux + 1, New ListItem(lei_start_string(0), lei_start_string(1)))
                    End If

                Next
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try

            ' The saved category is selected after the list is filled so the value can match an
            ' existing item.
            up_new_lei.Text = up_news_text_tb.Rows(0).Item("new_flei")
            Dim news_new_lei_catgory_tb As DataTable = ubb.tables("select new_lei_catgory,new_lei_annex from wn_new_lei where new_lei_id=" & up_news_text_tb.Rows(0).Item("new_flei"))
            ' A category's sub-categories are stored '|'-separated. An empty value hides and
            ' empties the sub-category list.
            If news_new_lei_catgory_tb.Rows(0).Item("new_lei_catgory") <> "" Then
                Dim update_new_catgory_arr() As String = news_new_lei_catgory_tb.Rows(0).Item("new_lei_catgory").Split("|")
                update_new_catgory.Items.Clear()
                update_new_catgory.Visible = True
                For i As Integer = 0 To update_new_catgory_arr.Length - 1
                    update_new_catgory.Items.Add(update_new_catgory_arr(i))
                Next
                ' Selected only after the items are added, so the stored new_catgory can be
                ' matched.
                update_new_catgory.Text = up_news_text_tb.Rows(0).Item("new_catgory")
            Else
                update_new_catgory.Items.Clear()
                update_new_catgory.Visible = False
            End If

            ' The extra-form feature is switched by parrot_form in red_parrot.xml. A category's
            ' new_lei_annex holds a form id, where empty or "False" means no form.
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then

                If news_new_lei_catgory_tb.Rows(0).Item("new_lei_annex") <> "" And news_new_lei_catgory_tb.Rows(0).Item("new_lei_annex") <> "False" Then

                    ' The row count is checked first so Rows(0) is only read when the form row
                    ' exists.
                    If ubb.scalar("select count(*) from wn_form where form_id =" & news_new_lei_catgory_tb.Rows(0).Item("new_lei_annex")) > 0 Then
                        ' The form definition is kept in the label. Its view state carries it to
                        ' the save handler, which splits it into field names.
                        news_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & news_new_lei_catgory_tb.Rows(0).Item("new_lei_annex")).Rows(0).Item("form_from")

                    Else
                        news_annex_string.Text = ""
                    End If

                End If

            End If
        End If
        ' This runs on every request, including postbacks. ListItem attributes are not kept in
        ' view state, and the save handler's disabled check relies on them being re-added here.
        DisAbleDropDownListItem(up_new_lei, new_browse_string)
    End Sub

    Protected Sub update_new_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_new_ok.Click
        ' This query is re-run at each image step, so each step reads the image name currently
        ' stored for the article.
        Dim image_1 As String = "select new_image from wn_new where new_id=" & Val(ubb.query_string("update_id"))

        ' a records whether validation has passed. Every later step checks it, so nothing is saved
        ' or uploaded after a failed check.
        Dim a As Object
        a = True
        If (update_new_bt.Text = "" Or update_new_nr.Text = "" Or up_new_browse_jifen.Text = "") Then
            Response.Write("<script>alert('有必填项未填，请修正后重试！');history.back();</script>")
            Response.End()
            a = False
        End If
        ' The download score must parse as a number no lower than zero: "0" passes, "-1" and "abc"
        ' fail.
        If (a = True) AndAlso (up_new_browse_jifen.Text = "" OrElse Not IsNumeric(up_new_browse_jifen.Text) OrElse CDbl(up_new_browse_jifen.Text) < 0) Then
            Response.Write("<script>alert('下载分数必须大于或等于0！');history.back();</script>")
            Response.End()
            a = False
        End If
        ' The category must be selected and enabled. The article's current category is exempt, so
        ' an article can stay in a category the user can no longer choose.
        If (a = True) AndAlso (up_new_lei.SelectedItem Is Nothing OrElse (up_new_lei.SelectedItem.Attributes("disabled") = "disabled" AndAlso up_new_lei.SelectedValue <> CStr(up_news_text_tb.Rows(0).Item("new_flei")))) Then
            Response.Write("<script>alert('所选分类不可用，请重新选择！');history.back();</script>")
            Response.End()
            a = False
        End If
        Dim newexname As String, myfilename As String
        Dim myFileSize As Integer
        If a = True And up_new_tw.Checked = True Then
            Dim upload_name As String = up_new_image.FileName
            newexname = System.IO.Path.GetExtension(upload_name)
            myFileSize = Me.up_new_image.PostedFile.ContentLength
            ' The new file name is a month-day-hour-minute-second-year stamp, then the digits of
            ' Rnd after "0." (Substring(2)), then "_" and the uploaded name. For example, Rnd
            ' 0.7055475 contributes "7055475".
            myfilename = DateTime.Now.ToString("MM-dd-HH-mm-ss-yyyy-") & Rnd.ToString.Substring(2) & "_" & upload_name
        End If

        '检测图片实际是否已存在
        If a = True And up_new_tw.Checked = True Then
            ' A picture article needs a file when no image is stored yet. With an existing image,
            ' an empty upload keeps the old one.
            If ubb.tables(image_1).Rows(0).Item("new_image") = "False" And myFileSize = 0 Then
                Response.Write("<script>alert('请选择正确的图片路径！');history.back();</script>")
                Response.End()
                a = False
            End If


        End If

        ' The size limit is 500000 bytes, checked against the posted content length.
        If a = True And up_new_tw.Checked = True And myFileSize > 0 And myFileSize > 500000 Then '并选择上传，检测文件大小属是否超过500K
            Response.Write("<script>alert('图片文件不能大于500KB！');history.back();</script>")
            Response.End()
            a = False
        End If

        If a = True And up_new_tw.Checked = True Then
            If ubb.tables(image_1).Rows(0).Item("new_image") <> "False" And myFileSize = 0 Then

            End If

        End If


        If a = True And up_new_tw.Checked = True And myFileSize > 0 Then
            ' Only these four exact extensions pass, so ".Jpg" or ".jpeg" is rejected.
            If newexname = ".jpg" Or newexname = ".JPG" Or newexname = ".gif" Or newexname = ".GIF" Then

            Else
                Response.Write("<script>alert('上传的图片格式不正确，必须是 jpg,gif 格式的图片！');history.back();</script>")
                Response.End()
                a = False
            End If
        End If

        Dim image_2 As String
        If a = True And up_new_tw.Checked = True And myFileSize > 0 Then          '选择上传图片！并检测上传成功

            ' The original is saved first because MakeThumbnail reads it. The thumbnail goes to
            ' the sl subfolder under the same name, sized by width, height and mode values from
            ' web_config.xml.
            up_new_image.SaveAs(Server.MapPath("../file_newsimages/" & myfilename))

            Dim up_imagepath As String = (Server.MapPath("../file_newsimages/" & myfilename))

            Dim new_image_pz_x As Integer = ubb.xml_tables("web_config.xml", "pz_newpx")
            Dim new_image_pz_y As Integer = ubb.xml_tables("web_config.xml", "pz_newheightpx")
            Dim new_image_pz_fs As String = ubb.xml_tables("web_config.xml", "pz_newfs")
            Dim t_ImageFileSl As String = Server.MapPath("../file_newsimages/sl/" & myfilename)
            functionubb.MakeThumbnail(up_imagepath, t_ImageFileSl, new_image_pz_x, new_image_pz_y, new_image_pz_fs)

            ' Deletes the previous original and thumbnail, looked up before the update so the old
            ' name is still stored. Any exception is ignored, so an unreadable old file does not
            ' block the save.
            Try
                System.IO.File.Delete(Server.MapPath("../file_newsimages/" & ubb.tables(image_1).Rows(0).Item("new_image")))

                System.IO.File.Delete(Server.MapPath("../file_newsimages/sl/" & ubb.tables(image_1).Rows(0).Item("new_image")))
            Catch ex As Exception

            End Try

            ' The fragment ends with a comma so it can be spliced into the update. When no file
            ' was uploaded it stays Nothing, which adds nothing to the SQL and leaves new_image
            ' unchanged.
            image_2 = "new_image='" & Replace(myfilename, "'", "''") & "',"

        End If

        If a = True Then


            Dim new_annex_string As String = ""
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then

                If news_annex_string.Text <> "" Then
                    ' Each '|' entry of the form definition contributes its text before the first
                    ' ',' as the field name. Its value is read from the posted form_text_<index>,
                    ' so the field order must match the rendered inputs.
                    Dim annex_arr() As String = news_annex_string.Text.ToString().Split("|")

                    For i As Integer = 0 To annex_arr.Length - 1

                        new_annex_string = new_annex_string & "‖" & annex_arr(i).Split(",")(0) & "∷" & Request.Form("form_text_" & i)
                    Next
                    ' With fields "Color,x|Size,y" and posts "Red" and "L", the string
                    ' "‖Color∷Red‖Size∷L" loses its spaces and the leading separator, giving
                    ' "Color∷Red‖Size∷L".
                    new_annex_string = ubb.nbb(new_annex_string.Replace(" ", "").Remove(0, 1))
                End If

            End If

            Dim new_verify1 As String
            ' If neither the top nor the colour option was bought (both "未购买", not purchased), the
            ' review state comes from the chosen category's new_lei_tougao_sh. Otherwise the
            ' article is marked "已审", reviewed.
            If up_news_text_tb.Rows(0).Item("new_toptime") = "未购买" And up_news_text_tb.Rows(0).Item("new_colortime") = "未购买" Then
                new_verify1 = ",new_verify='" & ubb.tables("select new_lei_tougao_sh from wn_new_lei where new_lei_id=" & Val(up_new_lei.Text)).rows(0).item("new_lei_tougao_sh") & "'"
            Else
                new_verify1 = ",new_verify='已审'"
            End If
            Dim new_shijian_3 As String
            ' The publish time is refreshed only when pz_upnewstime is user_up or every_up.
            ' Otherwise the fragment stays Nothing and new_shijian keeps its old value.
            If ubb.xml_tables("web_config.xml", "pz_upnewstime") = "user_up" Or ubb.xml_tables("web_config.xml", "pz_upnewstime") = "every_up" Then
                new_shijian_3 = ",new_shijian='" & Now() & "'"
            End If
            ' One update writes every field. Checkbox states are stored as the strings 'True' and
            ' 'False', and free-text fields pass through nbb.
            ubb.sql_execute("update wn_new set new_flei='" & Replace(up_new_lei.Text, "'", "''") & "', new_bt='" & ubb.nbb(update_new_bt.Text) & "',new_catgory='" & ubb.nbb(update_new_catgory.Text) & "',new_tw='" & up_new_tw.Checked & "'," & image_2 & "new_pl='" & up_new_pl.Checked & "',new_nr='" & ubb.nbb(update_new_nr.Text) & "',new_jsplay='" & up_new_js.Checked & "',new_jspage='" & up_new_jspage.Checked & "',new_browse_lei='" & Replace(up_new_browse_lei.Text, "'", "''") & "',new_browse='" & ubb.nbb(up_new_browse.Text) & "',new_browse_jifen='" & Replace(up_new_browse_jifen.Text, "'", "''") & "',new_keywords ='" & ubb.nbb(up_new_keywords.Text) & "',new_description='" & ubb.nbb(up_new_description.Text) & "',new_annex='" & Replace(new_annex_string, "'", "''") & "'" & new_shijian_3 & new_verify1 & " where new_id=" & Val(ubb.query_string("update_id")))

            ' After saving, the user returns to the list with the original search filters and page
            ' number.
            Response.Redirect("user_news.aspx?sou=" & Server.UrlEncode(ubb.query_string("sou")) & "&sou_flei=" & Server.UrlEncode(ubb.query_string("sou_flei")) & "&sou_zlei=" & Server.UrlEncode(ubb.query_string("sou_zlei")) & "&page_ye=" & ubb.query_string("page_ye") & "")
        End If
    End Sub

    ''' <summary>
    ''' Page_Load has already re-applied the disabled flags before this runs. The new category's
    ''' new_lei_photo forces the picture checkbox and the upload controls on or off.
    ''' </summary>
    Protected Sub up_new_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_new_lei.SelectedIndexChanged
        Dim update_new_lei_tb As New DataTable
        update_new_lei_tb = ubb.tables("select new_lei_catgory,new_lei_photo,new_lei_id,new_lei_annex from wn_new_lei where new_lei_id=" & Val(up_new_lei.Text))
        If update_new_lei_tb.Rows(0).Item("new_lei_photo") = True Then
            up_new_tw.Checked = True
            up_new_image.Visible = True
            up_new_image2.Visible = True
        Else
            up_new_tw.Checked = False
            up_new_image.Visible = False
            up_new_image2.Visible = False
        End If
        ' When the form feature is on, the extra-form definition is replaced by the new category's
        ' form, or cleared if it has none. When the feature is off, the label is left as it was.
        If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then

            If update_new_lei_tb.Rows(0).Item("new_lei_annex") <> "" And update_new_lei_tb.Rows(0).Item("new_lei_annex") <> "False" Then
                If ubb.scalar("select count(*) from wn_form where form_id =" & update_new_lei_tb.Rows(0).Item("new_lei_annex")) > 0 Then
                    news_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & update_new_lei_tb.Rows(0).Item("new_lei_annex")).Rows(0).Item("form_from")

                Else
                    news_annex_string.Text = ""
                End If

            Else
                news_annex_string.Text = ""
            End If
        End If
        ' The sub-category list is rebuilt from the new category and nothing is pre-selected, so
        ' the first item becomes the choice.
        If update_new_lei_tb.Rows(0).Item("new_lei_catgory") <> "" Then
            Dim update_new_catgory_arr() As String = update_new_lei_tb.Rows(0).Item("new_lei_catgory").Split("|")
            update_new_catgory.Items.Clear()
            update_new_catgory.Visible = True
            For i As Integer = 0 To update_new_catgory_arr.Length - 1
                update_new_catgory.Items.Add(update_new_catgory_arr(i))
            Next
        Else
            update_new_catgory.Items.Clear()
            update_new_catgory.Visible = False
        End If
    End Sub
End Class
