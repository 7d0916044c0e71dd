Imports System.IO

Partial Class qiye_admin_admin_update_new
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper instance used by every handler on this page for database queries, query-string
    ''' reads, file and XML config lookups.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Loaded on every request, including postbacks, with the article whose id is the update_id
    ''' query value. Only the first, non-postback load reads it to fill the controls.
    ''' </summary>
    Public up_news_text_tb As DataTable

    ''' <summary>
    ''' Disables each item whose Value is the string "False" so it renders but cannot be chosen. The
    ''' category loader in Page_Load gives that value to entries whose third field is "False".
    ''' Page_Load calls this on every request, because ListItem attributes are not kept in view
    ''' state and would vanish after a postback.
    ''' </summary>
    Sub DisAbleDropDownListItem(ByVal ddl As System.Web.UI.WebControls.DropDownList)

        For Each li As System.Web.UI.WebControls.ListItem In ddl.Items

            If li.Value = "False" Then
                li.Attributes.Add("disabled", "disabled")
            End If

        Next
    End Sub

    ''' <summary>
    ''' Turns a field-type keyword in a into HTML for one form control. Every control is named and
    ''' identified as form_text_ plus id, which is the name update_new_ok_Click reads back through
    ''' Request.Form. The three text keywords are replaced wherever they occur in a. The menu
    ''' keywords are handled only when a equals the keyword exactly. Example: a="单选菜单", items="A;B",
    ''' values="B" yields two radio inputs, with B checked.
    ''' </summary>
    Public Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal id As String, ByVal items As String, ByVal values As String) As String
        Dim shuxing_bt As String = a

        a = shuxing_bt.Replace("文本单行", "<input type=""text"" name=""form_text_" + id + """ id=""form_text_" + id + """ style=""WIDTH: " + w + "px; HEIGHT:" + h + "px"" class=""text_autox22_cccccc"" value=""" + values + """/>")

        shuxing_bt = a

        a = shuxing_bt.Replace("文本多行", "<textarea name=""form_text_" + id + """ id=""form_text_" + id + """ style=""WIDTH: " + w + "px; HEIGHT:" + h + "px"" class=""text_autox22_cccccc"">" + values + "</textarea>")

        shuxing_bt = a

        a = shuxing_bt.Replace("文本密码", "<input name=""form_text_" + id + """ id=""form_text_" + id + """ type=""password"" style=""WIDTH: " + w + "px; HEIGHT:" + h + "px"" class=""text_autox22_cccccc""/>")

        ' Menu choices are separated by ";". An empty items string yields one empty choice.
        Dim shuxing_neirong() As String = items.Split(";")

        ' The comparison is exact equality, so a keyword mixed with other text never becomes a
        ' menu. A bare menu keyword passes through the earlier text replacements unchanged.
        If a = "拉下菜单" Then

            Dim xlist As String
            xlist = "<select name=""form_text_" + id + """ id=""form_text_" + id + """>"

            For j As Integer = 0 To shuxing_neirong.Length - 1

                ' The current value is matched against each choice as one whole string. Only a
                ' choice equal to it is preselected.
                If shuxing_neirong(j) = values Then
                    xlist = xlist & "<option selected=""True"">" & shuxing_neirong(j) & "</option>"
                Else
                    xlist = xlist & "<option>" & shuxing_neirong(j) & "</option>"
                End If

            Next

            xlist = xlist & "</select>"
            a = a.Replace("拉下菜单", xlist)
        End If

        If a = "单选菜单" Then
            Dim yradio As String
            yradio = ""
            For j As Integer = 0 To shuxing_neirong.Length - 1

                If shuxing_neirong(j) = values Then
                    yradio = yradio + "<input name=""form_text_" + id + """ id=""form_text_" + id + """ type=""radio"" value=""" + shuxing_neirong(j) + """ checked=""checked"">" + shuxing_neirong(j) + "  "
                Else
                    yradio = yradio + "<input name=""form_text_" + id + """ id=""form_text_" + id + """ type=""radio"" value=""" + shuxing_neirong(j) + """ >" + shuxing_neirong(j) + "  "
                End If
            Next
            a = a.Replace("单选菜单", yradio)
        End If

        ' values is compared as a single string. Stored text holding several choices therefore
        ' matches none, and nothing is checked.
        If a = "多选菜单" Then
            Dim ycheck As String
            ycheck = ""
            For j As Integer = 0 To shuxing_neirong.Length - 1

                If shuxing_neirong(j) = values Then
                    ycheck = ycheck + "<input name=""form_text_" + id + """ id=""form_text_" + id + """ type=""checkbox"" value=""" + shuxing_neirong(j) + """ checked=""checked"">" + shuxing_neirong(j) + "  "
                Else
                    ycheck = ycheck + "<input name=""form_text_" + id + """ id=""form_text_" + id + """ type=""checkbox"" value=""" + shuxing_neirong(j) + """ >" + shuxing_neirong(j) + "  "
                End If
            Next
            a = a.Replace("多选菜单", ycheck)
        End If

        Return a

    End Function

    ''' <summary>
    ''' cms_anquan runs first on every request, and then the article row is loaded. Both happen
    ''' before the postback test, because the click and category handlers depend on this page state.
    ''' update_id must be numeric or CLng throws. It must also match an existing article, or Rows(0)
    ''' fails.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ubb.cms_anquan()
        up_news_text_tb = ubb.tables("select new_url,new_bt,new_catgory,new_bt_color,new_nr,new_jsplay,new_jspage,new_tw,new_ghost,new_pl,new_top,new_diaocha,new_paihang,new_image,new_flei,new_zlei,new_browse_lei,new_browse,new_browse_jifen,new_keywords,new_description,new_annex,new_annex_style from wn_new where new_id=" & CLng(ubb.query_string("update_id")))

        If IsPostBack = False Then

            ' Survey items are bound before new_diaocha.Text is set below. Setting Text selects
            ' the item with that value, so the items must already exist.
            new_diaocha.DataSource = ubb.tables("select wn_dc_bt,wn_dc_id from wn_new_dc where wn_dc_fid=0")
            new_diaocha.DataTextField = "wn_dc_bt"
            new_diaocha.DataValueField = "wn_dc_id"
            new_diaocha.DataBind()

            ' "False" is the marker stored when the reference URL is empty; the save handler
            ' writes it. The box then stays blank instead of showing "False".
            If up_news_text_tb.Rows(0)("new_url") <> "False" Then
                update_new_url.Text = ubb.fnbb(up_news_text_tb.Rows(0)("new_url"))
            End If

            update_new_bt.Text = ubb.fnbb(up_news_text_tb.Rows(0)("new_bt"))
            update_new_bt_color.Text = ubb.fnbb(up_news_text_tb.Rows(0)("new_bt_color"))
            update_new_nr.Text = up_news_text_tb.Rows(0)("new_nr")
            ' Flag columns hold "True"/"False" text, because the save handler concatenates Checked
            ' values into the SQL. They convert back to Boolean here.
            up_new_js.Checked = up_news_text_tb.Rows(0)("new_jsplay")
            up_new_jspage.Checked = up_news_text_tb.Rows(0)("new_jspage")

            up_new_tw.Checked = up_news_text_tb.Rows(0)("new_tw")
            up_new_ghost.Checked = up_news_text_tb.Rows(0)("new_ghost")

            up_new_pl.Checked = up_news_text_tb.Rows(0)("new_pl")
            up_new_top.Checked = up_news_text_tb.Rows(0)("new_top")
            new_diaocha.Text = up_news_text_tb.Rows(0)("new_diaocha")

            up_new_paihang.Text = up_news_text_tb.Rows(0)("new_paihang")
            up_new_browse.Text = up_news_text_tb.Rows(0)("new_browse")
            up_new_browse_jifen.Text = up_news_text_tb.Rows(0)("new_browse_jifen")
            up_new_keywords.Text = up_news_text_tb.Rows(0)("new_keywords")
            up_new_description.Text = up_news_text_tb.Rows(0)("new_description")
            up_new_browse_lei.Text = up_news_text_tb.Rows(0)("new_browse_lei")
            up_new_annex_style.Text = up_news_text_tb.Rows(0)("new_annex_style")

            ' new_image holds "False" when the article has no picture. Otherwise it holds the file
            ' name stored under file_newsimages, which is shown as the current picture.
            If up_news_text_tb.Rows(0)("new_image") = "False" Then
                up_new_image2.Text = " <tr><td height=30 align=center bgcolor=#F6F6F6 class=wuse12>当前图片：</td><td><span class=hongse12>当前还没有隶属此文章的图片，请上传图片！注意图片不能大于500KB，必须是 JPG 或 GIF 格式</span></span></td></tr></td></tr><tr><td align=center bgcolor=#F6F6F6 height=30><span class=hongse12>上传图片：</span></td><td>"
            Else
                up_new_image2.Text = " <tr><td height=30 align=center bgcolor=#F6F6F6 class=wuse12>当前图片：</td><td><span class=hongse12>" & up_news_text_tb.Rows(0)("new_image") & "</span></span></td></tr></td></tr><tr><td align=center bgcolor=#F6F6F6 height=30><span class=hongse12>上传图片：</span></td><td>"
            End If

            ' The upload controls and the ghost option are shown only when the picture flag is
            ' set. When hidden, ghost is also unchecked, so a hidden option cannot stay on.
            If up_new_tw.Checked = True Then
                up_new_image.Visible = True
                up_new_image2.Visible = True
                up_new_ghost.Visible = True
            Else
                up_new_image.Visible = False
                up_new_image2.Visible = False
                up_new_ghost.Visible = False
                up_new_ghost.Checked = False
            End If

            Dim news_catgory As String
            ' The category list is one string. Records are separated by "|" and fields by ",", in
            ' the order name, id, flag. Example: "News,3,True|Group,0,False" adds "News" with
            ' value 3 and "Group" with value "False", which is later disabled.
            news_catgory = ubb.request_file("../web_xml/news_catgory.xml")

            Dim news_htmlArray() As String = news_catgory.Split("|")
            Dim gg() As String

            Try


                For i As Integer = 0 To news_htmlArray.Length - 1
                    gg = news_htmlArray(i).Split(",")
                    up_new_lei.Items.Add(gg(0))
                    ' A record with fewer than three fields throws here. The catch writes a
                    ' message telling the user to resync the list. Items added before the failure
                    ' stay in the dropdown.
                    If gg(2) = "False" Then
                        up_new_lei.Items(up_new_lei.Items.Count - 1).Value = gg(2)
                    Else
                        up_new_lei.Items(up_new_lei.Items.Count - 1).Value = gg(1)
                    End If

                Next
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")

            End Try

            ' Selecting by Text needs the stored category id to appear in the list just built.
            up_new_lei.Text = up_news_text_tb.Rows(0)("new_flei")

            ' Reads the category's "|"-separated sub-category list and its annex form id. Rows(0)
            ' assumes the category row exists.
            Dim up_news_catgroy As DataTable = ubb.tables("select new_lei_catgory,new_lei_annex from wn_new_lei where new_lei_id=" & up_news_text_tb.Rows(0)("new_flei"))


            ' An empty list hides the sub-category dropdown. Example: "A|B" gives two items, and
            ' the saved sub-category is then selected.
            If up_news_catgroy.Rows(0)("new_lei_catgory") <> "" Then
                Dim xinsu_bt() As String = up_news_catgroy.Rows(0)("new_lei_catgory").Split("|")

                update_new_catgory.Items.Clear()
                update_new_catgory.Visible = True

                For j As Integer = 0 To xinsu_bt.Length - 1
                    update_new_catgory.Items.Add(xinsu_bt(j))
                Next
                update_new_catgory.Text = up_news_text_tb.Rows(0)("new_catgory")
            Else
                update_new_catgory.Items.Clear()
                update_new_catgory.Visible = False
            End If

            '判读是否为表单企业
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then

                ' Both an empty value and "False" mean no form is attached. The count query is run
                ' first so that the following Rows(0) never reads an empty result.
                If up_news_catgroy.Rows(0)("new_lei_annex") <> "" And up_news_catgroy.Rows(0)("new_lei_annex") <> "False" Then

                    If ubb.scalar("select count(*) from wn_form where form_id =" & up_news_catgroy.Rows(0)("new_lei_annex")) > 0 Then
                        ' news_annex_string keeps the form definition across the postback. The
                        ' save handler later splits it to collect the posted form_text_ values.
                        news_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & up_news_catgroy.Rows(0)("new_lei_annex")).rows(0).item("form_from")
                    Else
                        news_annex_string.Text = ""
                    End If


                End If

            End If


        End If

        ' Called outside the IsPostBack block, so the disabled marks are restored on every round
        ' trip.
        DisAbleDropDownListItem(up_new_lei)

    End Sub

    ''' <summary>
    ''' Each check below runs only while is_true is still True. A failed check writes an alert
    ''' script that returns the browser to the form, then calls Response.End, which stops the
    ''' request.
    ''' </summary>
    Protected Sub update_new_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_new_ok.Click
        '判断表单完整
        Dim sql_new_image As String = "select new_image from wn_new where new_id=" & CLng(ubb.query_string("update_id"))
        Dim is_true As Object = True

        If is_true = True Then
            ' A category value of "False" means a disabled group entry is selected, so it counts
            ' as missing.
            If (update_new_bt.Text = "") Or (update_new_nr.Text = "") Or (up_new_paihang.Text = "") Or (up_new_browse_jifen.Text = "") Or (up_new_lei.Text = "False") Then
                Response.Write("<script>alert('有必填项未填，请修正后重试！');history.back();</script>")
                Response.End()
                is_true = False
            End If
        End If

        If is_true = True Then
            Try
                ' The parse only validates the click count. The UPDATE later relies on this when
                ' it applies CInt to the same text.
                Convert.ToInt32(up_new_paihang.Text)
            Catch ex As Exception
                is_true = False
                Response.Write("<script>alert('点击总数必须为数字，不能为空！');history.back();</script>")
                Response.End()
            End Try
        End If

        '判断上传图片格式是否正确
        Dim filesavepath As String

        Dim fileextention As String
        Dim filelength As Integer
        Dim fileName As String
        Dim update_new_image_file As String
        If is_true = True And up_new_tw.Checked = True Then
            filesavepath = up_new_image.FileName
            fileextention = Path.GetExtension(filesavepath)
            filelength = up_new_image.PostedFile.ContentLength

            ' Builds a unique file name as "MM-dd-HH-mm-ss-yyyy-", then the digits of Rnd after
            ' "0.", then "_" and the uploaded name, with all spaces removed. Example: Rnd
            ' 0.7055475 and upload "a b.jpg" end in "-7055475_ab.jpg".
            fileName = Replace(Now.ToString("MM-dd-HH-mm-ss-yyyy-") + Rnd.ToString().Substring(2) + "_" + filesavepath, " ", "")


        End If

        If is_true = True And up_new_tw.Checked = True Then
            ' An article with no stored image must upload one. If an image is already stored, an
            ' empty upload keeps it.
            If ubb.tables(sql_new_image).Rows(0).Item("new_image") = "False" And filelength = 0 Then
                Response.Write("<script>alert('请选择正确的图片路径！');history.back();</script>")
                Response.End()
                is_true = False
            End If
        End If

        ' The limit is 500000 bytes. An empty upload (length 0) skips this check and the later
        ' extension and save steps.
        If is_true = True And up_new_tw.Checked = True And filelength > 0 And filelength > 500000 Then
            Response.Write("<script>alert('图片文件不能大于500KB！');history.back();</script>")
            Response.End()
            is_true = False
        End If


        If is_true = True And up_new_tw.Checked = True And filelength > 0 Then
            ' Only these four exact spellings pass. For example ".Jpg" or ".jpeg" is rejected.
            If fileextention = ".jpg" Or fileextention = ".JPG" Or fileextention = ".gif" Or fileextention = ".GIF" Then
            Else
                Response.Write("<script>alert('上传的图片格式不正确，必须是 jpg,gif 格式的图片!');history.back();</script>")
                Response.End()
                is_true = False

            End If
        End If

        Dim upload_images As String
        Dim original_image_w As Integer
        Dim original_image_h As Integer
        Dim set_images_w As String
        Dim upload_images_sl As String

        If is_true = True And up_new_tw.Checked = True And filelength > 0 Then
            ' 保存上传的文件
            up_new_image.SaveAs(Server.MapPath("../file_newsimages/" + fileName))

            '设置裁剪路径
            upload_images = Server.MapPath("../file_newsimages/" + fileName)

            '设置要裁剪的宽度
            original_image_w = ubb.xml_tables("web_config.xml", "pz_newpx")

            '设置要裁剪的高度
            original_image_h = ubb.xml_tables("web_config.xml", "pz_newheightpx")

            '设置裁剪方式
            set_images_w = ubb.xml_tables("web_config.xml", "pz_newfs")

            '设置缩略图新路径
            upload_images_sl = Server.MapPath("../file_newsimages/sl/" + fileName)
            ' Writes a thumbnail of the saved file under file_newsimages/sl with the same name.
            ' Width, height and mode come from web_config.xml.
            functionubb.MakeThumbnail(upload_images, upload_images_sl, original_image_w, original_image_h, set_images_w)

            ' The old full-size and thumbnail files are removed only after the new ones are saved.
            ' Any error is swallowed so cleanup never blocks the update.
            Try
                File.Delete(Server.MapPath("../file_newsimages/" & ubb.tables(sql_new_image).Rows(0).Item("new_image")))
                File.Delete(Server.MapPath("../file_newsimages/sl/" & ubb.tables(sql_new_image).Rows(0).Item("new_image")))
            Catch ex As Exception
            End Try
            ' This SQL fragment ends in a comma so it can sit before new_nr in the UPDATE. Without
            ' a new upload the variable stays Nothing and concatenates as empty, which leaves
            ' new_image unchanged.
            update_new_image_file = "new_image='" + fileName.Replace("'", "''") + "',"
        End If
        If is_true = True Then
            Dim cankao_url As String
            ' A blank URL is stored as "False", the marker Page_Load checks before showing it.
            cankao_url = "False"
            If update_new_url.Text <> "" Then
                cankao_url = update_new_url.Text
            End If

            Dim new_nr As String
            new_nr = update_new_nr.Text
            '载入网络图片
            If loadwebfile.Checked Then
                new_nr = ubb.loadwebimg(new_nr)

            End If


            '判断是否是表单企业
            Dim up_annex_wz As String
            up_annex_wz = ""
            ' Pairs each field label from the form definition with its posted value by position.
            ' Example: definition "Name,x|Phone,y" with posted form_text_0="p q" and
            ' form_text_1="9" gives "‖Name∷p q‖Phone∷9". Removing spaces and the leading "‖" turns
            ' that into "Name∷pq‖Phone∷9".
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" And news_annex_string.Text <> "" Then
                Dim news_catgory_text As String
                news_catgory_text = news_annex_string.Text.ToString()

                Dim news_htmlArray() As String = news_catgory_text.Split("|")
                For i As Integer = 0 To news_htmlArray.Length - 1
                    up_annex_wz = up_annex_wz + "‖" + news_htmlArray(i).Split(",")(0) + "∷" + Request.Form("form_text_" & i)
                Next

                up_annex_wz = ubb.nbb(up_annex_wz.Replace(" ", "").Remove(0, 1))

            End If

            Dim update_new_time As String
            update_new_time = ""
            ' The publish time is refreshed only under these two configuration modes. Now is
            ' written in the server's current culture format.
            If ubb.xml_tables("web_config.xml", "pz_upnewstime") = "admin_up" Or ubb.xml_tables("web_config.xml", "pz_upnewstime") = "every_up" Then
                update_new_time = ",new_shijian='" & Now & "'"
            End If

            ' A single UPDATE writes every field. Booleans become "True"/"False" text, and
            ' new_paihang goes in unquoted as an integer. Text goes through nbb or has its single
            ' quotes doubled.
            ubb.sql_execute("update wn_new set new_flei='" & up_new_lei.Text.Replace("'", "''") & "',new_diaocha='" & new_diaocha.Text.Replace("'", "''") & "',new_url='" & ubb.nbb(cankao_url) & "',new_bt='" & ubb.nbb(update_new_bt.Text) & "',new_catgory='" & ubb.nbb(update_new_catgory.Text) & "',new_bt_color='" & update_new_bt_color.Text.Replace("'", "''") & "',new_tw='" & up_new_tw.Checked & "',new_ghost='" & up_new_ghost.Checked & "',new_top='" & up_new_top.Checked & "',new_pl='" & up_new_pl.Checked & "'," & update_new_image_file & "new_nr='" & ubb.nbb(new_nr) & "',new_jsplay='" & up_new_js.Checked & "',new_jspage='" & up_new_jspage.Checked & "',new_paihang=" & CInt(up_new_paihang.Text) & ",new_browse_lei='" & up_new_browse_lei.Text.Replace("'", "''") & "',new_browse='" & ubb.nbb(up_new_browse.Text) & "',new_browse_jifen='" & up_new_browse_jifen.Text.Replace("'", "''") & "',new_keywords = '" & ubb.nbb(up_new_keywords.Text) & "',new_description='" & ubb.nbb(up_new_description.Text) & "',new_annex='" & up_annex_wz & "',new_annex_style='" & up_new_annex_style.Text.Replace("'", "''") & "'" & update_new_time & " where new_id=" & CLng(ubb.query_string("update_id")))
            ' Returns to the article list with the search filters and page number from the query
            ' string. sou, sou_flei and sou_zlei are URL-encoded, and new_zt and page_ye are
            ' passed as received.
            Response.Redirect("admin_new.aspx?sou=" + Server.UrlEncode(ubb.query_string("sou")) + "&sou_flei=" + Server.UrlEncode(ubb.query_string("sou_flei")) + "&sou_zlei=" + Server.UrlEncode(ubb.query_string("sou_zlei")) + "&new_zt=" + ubb.query_string("new_zt") + "&page_ye=" + ubb.query_string("page_ye") + "")
        End If

    End Sub

    ''' <summary>
    ''' Reloads the newly chosen category's settings: its picture flag, its annex form and its
    ''' sub-category list. Unlike Page_Load, it clears the annex when no form is attached. It also
    ''' leaves no stored sub-category selected.
    ''' </summary>
    Protected Sub up_new_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_new_lei.SelectedIndexChanged
        Dim up_news_catgroy As New DataTable
        up_news_catgroy = ubb.tables("select new_lei_id,new_lei_catgory,new_lei_photo,new_lei_annex from wn_new_lei where new_lei_id=" & CLng(up_new_lei.Text))

        ' The category's photo flag drives the picture checkbox directly. The same visibility
        ' rules as Page_Load apply, including clearing ghost when hidden.
        If up_news_catgroy.Rows(0)("new_lei_photo") = True Then
            up_new_tw.Checked = True
            up_new_image.Visible = True
            up_new_image2.Visible = True
            up_new_ghost.Visible = True
        Else
            up_new_tw.Checked = False
            up_new_image.Visible = False
            up_new_image2.Visible = False
            up_new_ghost.Visible = False
            up_new_ghost.Checked = False
        End If

        '判读是否为表单企业
        If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then

            If up_news_catgroy.Rows(0)("new_lei_annex") <> "" And up_news_catgroy.Rows(0)("new_lei_annex") <> "False" Then

                If ubb.scalar("select count(*) from wn_form where form_id =" & up_news_catgroy.Rows(0)("new_lei_annex")) > 0 Then
                    news_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & up_news_catgroy.Rows(0)("new_lei_annex")).rows(0).item("form_from")
                Else
                    news_annex_string.Text = ""
                End If


            Else
                news_annex_string.Text = ""
            End If
        End If

        If up_news_catgroy.Rows(0)("new_lei_catgory") <> "" Then
            Dim xinsu_bt() As String = up_news_catgroy.Rows(0)("new_lei_catgory").Split("|")

            update_new_catgory.Items.Clear()
            update_new_catgory.Visible = True

            For j As Integer = 0 To xinsu_bt.Length - 1
                update_new_catgory.Items.Add(xinsu_bt(j))
            Next
        Else
            update_new_catgory.Items.Clear()
            update_new_catgory.Visible = False
        End If

        ' The save button is enabled again once the new category's settings are applied.
        update_new_ok.Enabled = True

    End Sub
End Class
