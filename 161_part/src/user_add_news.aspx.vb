Imports System.Web.UI.WebControls

Partial Public Class user_user_add_news
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Every database query, config read and helper call on this page goes through this one
    ''' instance.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Built in add_new_ok_Click as two statements joined by the "▓" character, then handed to
    ''' ubb.sql_execute in a single call.
    ''' </summary>
    Private sql_commandtext As String
    ''' <summary>
    ''' Comma-prefixed id list: Page_Load strips the first character before splitting it, and only
    ''' walks it when the string is not empty.
    ''' </summary>
    Private new_lei_id As String = ""
    ''' <summary>
    ''' Accumulates "/ParentName" segments for one category, so it must be reset after each category
    ''' is added.
    ''' </summary>
    Private lei_pag_name As String = ""
    Private lei_pag() As String
    Private new_lei_system_tb As DataTable
    ''' <summary>
    ''' Filled on every Page_Load, postbacks included. Because Load runs before control events,
    ''' add_new_ok_Click sees the list built for the current user.
    ''' </summary>
    Private allowed_catgory_id As String = ""

    '禁用下拉菜单的选择项
    Public Sub DisAbleDropDownListItem(ByVal ddl As DropDownList, ByVal catgory As String)
        Dim item As ListItem
        For Each item In ddl.Items
            ' Or (not OrElse) means list_contains is still called for "False" items.
            If item.Value = "False" Or (Not ubb.list_contains(catgory, item.Value)) Then
                item.Attributes.Add("disabled", "disabled")
            End If
        Next
    End Sub
    '生成表单的文本
    Public Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal id As String, ByVal values As String) As String
        a = a.Replace("文本单行", "<input type=""text"" name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        a = a.Replace("文本多行", "<textarea name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""></textarea>")
        a = a.Replace("文本密码", "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""password"" style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        ' An empty values string still splits into one empty entry, so the menus then get a single
        ' blank option.
        Dim b() As String = values.Split(";")
        If a = "拉下菜单" Then
            Dim c As String
            c = "<select name=""form_text_" & id & """ id=""form_text_" & id & """>"
            For i As Integer = 0 To b.Length - 1
                c = c & "<option>" & b(i) & "</option>"
            Next
            c = c & "</select>"
            a = a.Replace("拉下菜单", c)
        End If
        If a = "单选菜单" Then
            Dim c As String = ""
            For i As Integer = 0 To b.Length - 1
                c = c & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & b(i) & """>" & b(i) & "  "
            Next
            a = a.Replace("单选菜单", c)
        End If
        If a = "多选菜单" Then
            Dim c As String = ""
            For i As Integer = 0 To b.Length - 1
                c = c & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & b(i) & """>" & b(i) & "  "
            Next
            a = a.Replace("多选菜单", c)
        End If
        Return a
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.End stops the request here, so nothing below runs for anonymous users.
        If ubb.user_login_boolean = False Then '如果没登陆则提示并跳转到登陆页面
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
        '输出可以投稿的所有分类编号，用于后面禁止选择和可投稿的分类，方便自动选择
        Dim ds As DataTable
        ' Finds categories whose submission threshold new_lei_tougao is at or below the user's
        ' level kept in Session("user_catgory_id").
        ds = ubb.tables("select new_lei_id from wn_new_lei where new_lei_tougao <= '" & Session("user_catgory_id") & "'")
        Dim catgory_id As String = ""
        ' Builds a list with a leading comma. Example: ids 4 and 7 give ",4,7".
        For i As Integer = 0 To ds.Rows.Count - 1 '搜索可投稿的分类
            catgory_id = catgory_id & "," & ds.Rows(i).Item("new_lei_id")
        Next
        ' Appends the user's own user_grade value, for example ",4,7,12,15". This needs a matching
        ' wn_user row, otherwise rows(0) throws.
        catgory_id = catgory_id & "," & ubb.tables("select user_grade from wn_user where user_uid='" & Server.UrlDecode(Session("user_name")) & "'").rows(0).item("user_grade") '个人分类
        allowed_catgory_id = catgory_id

        ' The list is built only on the first request; on postbacks the dropdown keeps its items
        ' from view state.
        If Not IsPostBack Then
            ' The placeholder's value "False" makes DisAbleDropDownListItem disable it.
            add_new_lei.Items.Insert(0, New System.Web.UI.WebControls.ListItem("请选择文章的分类", "False"))
            ' The catalogue file holds "|"-separated entries, and each entry is "name,id,visible".
            ' The split at 72 breaks it into these entries.
            Dim new_lei_xml_reader As String = ubb.request_file("../web_xml/news_catgory.xml"), new_lei_xml() As String, leizi() As String ' 把分类拆分开存到数组，同时拆分里面的属性，用逗号隔开
            new_lei_xml = new_lei_xml_reader.Split("|")
            ' An entry with fewer than three comma fields throws at leizi(2). The catch then
            ' prints the sync message, and entries inserted before the failure stay in the list.
            Try '一级分类栏目，通过上面收集的信息判断
                ' Inserting at i + 1 keeps the file order right after the placeholder.
                For i As Integer = 0 To new_lei_xml.Length - 1
                    leizi = new_lei_xml(i).Split(",")
                    ' A hidden category gets the value "False" instead of its id, so it shows but
                    ' cannot be chosen.
                    If leizi(2) = "False" Then '分类不显示的话，下拉菜单禁止选择
                        add_new_lei.Items.Insert(i + 1, New System.Web.UI.WebControls.ListItem(leizi(0), leizi(2))) '插入文章大分类  
                    Else
                        add_new_lei.Items.Insert(i + 1, New System.Web.UI.WebControls.ListItem(leizi(0), leizi(1))) '插入文章大分类  
                    End If
                Next
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try
            If new_lei_id <> "" Then '如果分类编号不为空，则逐个显示分类
                ' The trimmed list is split again on every pass. Each id loads its row and then
                ' the names of its ancestors.
                For i As Integer = 0 To new_lei_id.Remove(0, 1).Split(",").Length - 1
                    new_lei_system_tb = ubb.tables("select new_lei_bt,new_lei_id,new_lei_tougao,new_lei_pag from wn_new_lei where new_lei_id=" & new_lei_id.Remove(0, 1).Split(",")(i)) '查找文章系统里面的这个子分类信息
                    ' Example: new_lei_pag "/0/3/8" becomes "0/3/8" and then the segments 0, 3 and
                    ' 8. Segment 0 is skipped, so the final text is "/Name3/Name8/OwnName".
                    lei_pag = new_lei_system_tb.Rows(0).Item("new_lei_pag").ToString.Remove(0, 1).Split("/") '解析分类的路径
                    For j As Integer = 0 To lei_pag.Length - 1 '把小分类所属的大分类提取出来，组合成完整的名称
                        If lei_pag(j) <> "0" Then
                            lei_pag_name = lei_pag_name & "/" & ubb.tables("select new_lei_bt from wn_new_lei where new_lei_id=" & lei_pag(j)).rows(0).item("new_lei_bt")
                        End If
                    Next
                    add_new_lei.Items.Add(lei_pag_name & "/" & new_lei_system_tb.Rows(0).Item("new_lei_bt")) '最后在下拉菜单添加上这个分类
                    add_new_lei.Items(add_new_lei.Items.Count - 1).Value = new_lei_system_tb.Rows(0).Item("new_lei_id") '并添加这个分类的分类编号
                    ' lei_pag_name is a field, so without this reset every later category would
                    ' carry the previous path.
                    lei_pag_name = "" '用循环赋值，所以完成每次赋值后要清空
                Next

            End If
            ' Markup that closes the current table row and opens the upload row. It is shown or
            ' hidden together with add_new_image when the category changes.
            add_new_imageurl.Text = "</td></tr><tr><td align=center bgcolor=#F6F6F6 height=30><span class=string_12>上传图片：</span></td><td><span class=string_12_FF0000>* 图片不能大于500KB，必须是 JPG 或 GIF 格式</span><br/>"
        End If
        ' Runs outside the IsPostBack block because ListItem attributes are not kept in view state
        ' between postbacks.
        DisAbleDropDownListItem(add_new_lei, catgory_id) '禁用下拉菜单的选择项
    End Sub

    ''' <summary>
    ''' Checks run in this order: required fields, score, captcha, image, saving the image,
    ''' permission, then the insert. Each failure writes an alert script and ends the response; flag
    ''' only lets the next checks be skipped.
    ''' </summary>
    Protected Sub add_new_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_new_ok.Click
        Dim file_extenType As String '扩展名
        Dim filesize As Integer '文件大小
        Dim filename As String '最后生成的图片文件名
        Dim flag As Object = True
        ' All four fields must be non-empty.
        If add_new_bt.Text = "" Or add_new_lei.Text = "-1" Or add_new_nr.Text = "" Or add_new_captcha.Text = "" Then
            Response.Write("<script>alert('有必填项未填，请修正后重试');history.back();</script>")
            Response.End()
            flag = False
        End If
        ' AndAlso means CDec only runs once IsNumeric has passed. Zero is accepted: "0" and "2.5"
        ' pass, while "-1" and "abc" are rejected.
        If flag = True AndAlso (add_new_browse_jifen.Text = "" OrElse Not IsNumeric(add_new_browse_jifen.Text) OrElse CDec(add_new_browse_jifen.Text) < 0) Then
            Response.Write("<script>alert('下载分数必须大于或等于0');history.back();</script>")
            Response.End()
            flag = False
        End If
        ' Compares against the captcha value held in the session, which is removed after a
        ' successful post so one code cannot serve two articles.
        If flag = True AndAlso add_new_captcha.Text <> Session("captcha_int") Then
            Response.Write("<script>alert('输入的验证码不正确,请修正后重试');history.back();</script>")
            Response.End()
            flag = False
        End If
        ' add_new_tw is checked by add_new_lei_SelectedIndexChanged when the category allows
        ' pictures.
        If flag = True And add_new_tw.Checked = True Then
            Dim upload_filename As String = add_new_image.FileName          '上传的文件名
            file_extenType = System.IO.Path.GetExtension(upload_filename)  '扩展名
            filesize = add_new_image.PostedFile.ContentLength     '文件大小
            ' The stored name is a month-day-hour-minute-second-year stamp, then the digits of Rnd
            ' after its first two characters, then the uploaded name. This makes repeated uploads
            ' of the same file distinct.
            filename = System.DateTime.Now.ToString("MM-dd-HH-mm-ss-yyyy-") & Rnd().ToString.Substring(2) & "_" & upload_filename '最后生成的图片文件名
        End If
        ' ContentLength is 0 when no file was chosen.
        If flag = True And add_new_tw.Checked = True AndAlso filesize = 0 Then '防止上传空文件
            Response.Write("<script>alert('请选择正确的图片路径！');history.back();</script>")
            Response.End()
            flag = False
        End If
        ' The limit is 500000 bytes, so a 512000-byte file is rejected.
        If flag = True And add_new_tw.Checked = True AndAlso filesize > 500000 Then '防止上传超过500kb的图片
            Response.Write("<script>alert('上传的图片不能大于500KB！');history.back();</script>")
            Response.End()
            flag = False
        End If
        If flag = True And add_new_tw.Checked = True Then '检查上传的图片文件是否为指定的格式
            ' Only these four exact spellings pass; ".Jpg" and ".jpeg" are rejected.
            If file_extenType <> ".jpg" And file_extenType <> ".JPG" And file_extenType <> ".gif" And file_extenType <> ".GIF" Then
                Response.Write("<script>alert('上传的图片文件格式不正确，必须是 JPG 或 GIF 格式！');history.back();</script>")
                Response.End()
                flag = False
            End If
        End If
        If flag = True And add_new_tw.Checked = True Then '符合上传的要求，则上传图片到指定目录
            ' Saves the original first, then writes a thumbnail with the same name into the sl
            ' subfolder. The width, height and mode come from web_config.xml.
            add_new_image.SaveAs(Server.MapPath("../file_newsimages/" & filename))
            Dim oldwebPhotopath As String = Server.MapPath("../file_newsimages/" & filename) '获取文件路径
            Dim Pz_newpx As Integer = ubb.xml_tables("web_config.xml", "pz_newpx") '获取配置文件的缩放比例
            Dim Pz_newheightpx As Integer = ubb.xml_tables("web_config.xml", "pz_newheightpx") '获取配置文件的缩放高比例
            Dim Pz_newfs As String = ubb.xml_tables("web_config.xml", "pz_newfs") '获取配置文件的缩放方式
            Dim newBigwebPhotopath As String = Server.MapPath("../file_newsimages/sl/" & filename)
            functionubb.MakeThumbnail(oldwebPhotopath, newBigwebPhotopath, Pz_newpx, Pz_newheightpx, Pz_newfs)
        End If
        If flag = True Then '符合上传的要求，则上传文章内容到数据库
            Session.Remove("captcha_int")
            ' The string "False" goes into new_image when no picture is attached.
            If add_new_tw.Checked = False Then filename = "False" '如果图片未选中，则文章的相应数据库图片字段设为 False（布尔类型）   
            Dim parrot As String = "" '文章附件

            ' Each "|" entry of news_annex_string starts with a label, and entry i is paired with
            ' the posted field form_text_i. Example: "Size,x|Color,y" with posts "L" and "red"
            ' builds "‖Size∷L‖Color∷red". Spaces are then stripped, values included, and the
            ' leading ‖ is removed.
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" AndAlso news_annex_string.Text <> "" Then '如果打开文章附件的开关并找到所选的表单 ，文章内容加入表单内容
                Dim news_annex_string_text As String() = news_annex_string.Text.ToString.Split("|")
                For i As Integer = 0 To news_annex_string_text.Length - 1
                    parrot = parrot & "‖" & news_annex_string_text(i).Split(",")(0) & "∷" & Request.Form("form_text_" & i)
                Next
                parrot = ubb.nbb(parrot.Replace(" ", "").Remove(0, 1))
            End If
            ' Long.Parse throws a FormatException if the selected value is not numeric.
            Dim new_lei_value As Long = Long.Parse(add_new_lei.Text)
            ' Repeats on the server the check that DisAbleDropDownListItem applies only to the
            ' markup.
            If Not ubb.list_contains(allowed_catgory_id, new_lei_value) Then '检查是否有权向该分类投稿
                Response.Write("<script>alert('你没有向该分类投稿的权限');history.back();</script>")
                Response.End()
                Exit Sub
            End If
            ' Invariant culture keeps "." as the decimal separator, because this value goes into
            ' the SQL unquoted.
            Dim browse_jifen_value As String = CDec(add_new_browse_jifen.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Dim browse_lei_value As String = add_new_browse_lei.Text.Replace("'", "''")
            ' The category's review setting is copied into new_verify on the article.
            Dim new_lei_tougao_sh As String = ubb.tables("select new_lei_tougao_sh from wn_new_lei where new_lei_id=" & new_lei_value).rows(0).item("new_lei_tougao_sh") '搜索所投稿的分类的审核设置
            '生成SQL新闻添加语句
            Me.sql_commandtext = "insert into wn_new(new_Author,new_bt,new_catgory,new_flei,new_tw,new_image,new_verify,new_pl,new_nr,new_jsplay,new_jspage,new_browse_lei,new_browse,new_browse_jifen,new_keywords,new_description,new_annex)values('" & Server.UrlDecode(Session("user_name")) & "','" & ubb.nbb(add_new_bt.Text) & "','" & ubb.nbb(add_new_catgory.Text) & "','" & new_lei_value & "','" & add_new_tw.Checked & "','" & filename.Replace("'", "''") & "','" & new_lei_tougao_sh & "','" & add_new_pl.Checked & "','" & ubb.nbb(add_new_nr.Text) & "','" & add_new_js.Checked & "','" & add_new_jspage.Checked & "','" & browse_lei_value & "','" & ubb.nbb(add_new_browse.Text) & "'," & browse_jifen_value & ",'" & ubb.nbb(add_new_keywords.Text) & "','" & ubb.nbb(add_new_description.Text) & "','" & parrot & "')"
            ' The second statement adds the pz_jifen_add_news amount from web_config.xml to the
            ' author's user_jifen.
            Me.sql_commandtext = Me.sql_commandtext & "▓update wn_user set user_jifen=user_jifen+" & ubb.xml_tables("web_config.xml", "pz_jifen_add_news") & " where user_uid='" & Server.UrlDecode(Session("user_name")) & "'"
            ubb.sql_execute(sql_commandtext)
            ' Reloads the page so the form starts empty.
            Response.Write("<script>alert('你已经成功添加一篇文章');document.location.href='user_add_news.aspx';</script>")
            Response.End()
        End If
    End Sub

    ''' <summary>
    ''' Reconfigures the form for the chosen category: image upload, personal subcategory list,
    ''' annex form definition, secondary categories and content template. The value "False" hides
    ''' the upload and disables submitting.
    ''' </summary>
    Protected Sub add_new_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_new_lei.SelectedIndexChanged
        If add_new_lei.Text <> "False" Then
            Dim new_lei_id As New DataTable
            Dim new_xml() As String
            Dim form_value() As String
            Dim xunhuan() As String
            '查找文章分类的下一级分类
            new_lei_id = ubb.tables("select new_lei_catgory,new_lei_photo,new_lei_id,new_lei_annex,new_lei_formwork from wn_new_lei where new_lei_id=" & Long.Parse(add_new_lei.Text))  '找到单条的所属的信息
            ' Categories that allow pictures show the upload controls and pre-check add_new_tw,
            ' which drives the image checks in the add handler.
            If new_lei_id.Rows(0).Item("new_lei_photo") = True Then '如果有图片，则显示上传图片选框
                add_new_image.Visible = True     '文件上传
                add_new_imageurl.Visible = True
                add_new_tw.Checked = True       '上传图片
            Else
                add_new_image.Visible = False     '文件上传
                add_new_imageurl.Visible = False
                add_new_tw.Checked = False       '上传图片
            End If
            Dim new_lei_id_user_add As New DataTable
            Dim User_Group As String = ""
            If ubb.tables("select user_grade from wn_user where user_uid='" & Server.UrlDecode(Session("user_name")) & "'").rows(0).Item("user_grade") <> "" Then
                form_value = ubb.tables("select user_grade from wn_user where user_uid='" & Server.UrlDecode(Session("user_name")) & "'").rows(0).Item("user_grade").ToString.Split(",") '找出个人分类集合
                For xunhuancatgory As Integer = 0 To form_value.Length - 1
                    ' The count is checked first so that ids missing from wn_new_lei are skipped
                    ' instead of failing at rows(0).
                    If ubb.scalar("select count(*) from wn_new_lei where new_lei_id=" & form_value(xunhuancatgory)) > 0 Then  '查找并核对分类是否存在
                        ' Keeps only the personal categories whose parent new_lei_fid equals the
                        ' chosen category.
                        If ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & form_value(xunhuancatgory)).rows(0).item("new_lei_fid") = add_new_lei.Text Then '如果 个人分类的所属分类与所投分类相同，则选中该分类
                            User_Group = User_Group & form_value(xunhuancatgory) & ","
                        End If '核对所属分类完毕
                    End If '核对分类是否存在
                Next '个人分类查找完毕
            End If '分类集合是否为空结束

            If User_Group <> "" Then '如果包含可投稿的分类，则生成个人分类不为空的新闻分类列表
                ' Example: "12,15," becomes " new_lei_id=12 or new_lei_id=15 or", and at 223 the
                ' last two characters "or" are cut. The trailing space then separates the
                ' condition from "order by".
                xunhuan = User_Group.Remove(User_Group.Length - 1, 1).Split(",") '删除右边的多余的，然后生成循环
                User_Group = ""
                For xunhuanjiqi As Integer = 0 To xunhuan.Length - 1 '文章分类生成循环
                    User_Group = User_Group & " new_lei_id=" & xunhuan(xunhuanjiqi) & " or"
                Next '文章分类生成循环结束
                new_lei_id_user_add = ubb.tables("select new_lei_bt,new_lei_id from wn_new_lei where " & User_Group.Remove(User_Group.Length - 2, 2) & "order by new_lei_px asc") '生成新的文章选择列表
            Else '如果分类列表为空的话，则个人分类赋值系统分类
                ' With no matching personal categories, falls back to the chosen category's
                ' children whose threshold the user meets.
                new_lei_id_user_add = ubb.tables("select new_lei_bt,new_lei_id from wn_new_lei where new_lei_fid=" & new_lei_id.Rows(0).Item("new_lei_id") & " and new_lei_tougao<='" & Session("user_catgory_id") & "' order by new_lei_px asc")
            End If '个人分类不为空结束

            ' The annex needs the global switch on and a new_lei_annex value that is neither empty
            ' nor "False". And evaluates both comparisons.
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" AndAlso (new_lei_id.Rows(0).Item("new_lei_annex") <> "" And new_lei_id.Rows(0).Item("new_lei_annex") <> "False") Then
                If ubb.scalar("select count(*) from wn_form where form_id =" & new_lei_id.Rows(0).Item("new_lei_annex")) > 0 Then '如果找到分类的的文章附件表单，则显示表单内容
                    ' This definition is what add_new_ok_Click later splits on "|" to pair labels
                    ' with posted fields.
                    news_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & new_lei_id.Rows(0).Item("new_lei_annex")).rows(0).item("form_from")
                Else
                    news_annex_string.Text = ""
                End If
            Else
                news_annex_string.Text = ""
            End If

            ' new_lei_catgory holds "|"-separated secondary names. The list is cleared and rebuilt
            ' on each change.
            If new_lei_id.Rows(0).Item("new_lei_catgory") <> "" Then '如果找到二级分类，则显示
                new_xml = new_lei_id.Rows(0).Item("new_lei_catgory").Split("|")
                add_new_catgory.Items.Clear()
                add_new_catgory.Visible = True
                For i As Integer = 0 To new_xml.Length - 1 '添加投稿的二级分类
                    add_new_catgory.Items.Add(new_xml(i))
                Next
            Else '没有的话则隐藏并清空列表
                add_new_catgory.Items.Clear()
                add_new_catgory.Visible = False
            End If
            add_new_ok.Enabled = True '激活添加文章的查看项
            ' Content is only pre-filled when it is empty, so typed text survives category
            ' changes. The image marker is removed when the new category has no picture.
            If new_lei_id.Rows(0).Item("new_lei_formwork") <> "" And add_new_nr.Text = "" Then '如果有模板的话，则给文章内容框加入模板内容
                add_new_nr.Text = new_lei_id.Rows(0).Item("new_lei_formwork")
            ElseIf add_new_image.Visible = True And add_new_nr.Text = "" Then
                add_new_nr.Text = "[!--文章图片--!]"
            ElseIf add_new_image.Visible = False And add_new_nr.Text.Contains("[!--文章图片--!]") Then
                add_new_nr.Text = add_new_nr.Text.Replace("[!--文章图片--!]", "")
            End If
        Else
            ' Selecting a "False" item hides the upload and blocks submitting until a real
            ' category is chosen.
            add_new_image.Visible = False     '文件上传
            add_new_imageurl.Visible = False
            add_new_tw.Checked = False       '上传图片
            add_new_ok.Enabled = False '禁止添加文章的查看项
        End If '投稿不为空结束
    End Sub

End Class
