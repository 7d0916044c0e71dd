Imports System.Web
Imports System.IO
Imports System.Web.UI.WebControls

''' <summary>
''' Web form page that edits one product row of wn_cp, chosen by the update_id query value.
''' Page_Load reads the row on every request, and on the first request fills the category and brand
''' lists and the input controls from it. up_cp_ok_Click writes the edited values back in one update
''' statement. The three SelectedIndexChanged handlers rebuild the child lists and the extra-form
''' template when a parent category changes.
''' </summary>
Public Class qiye_admin_admin_update_cp
    Inherits System.Web.UI.Page

    Protected WithEvents up_cp_lei As DropDownList
    Protected WithEvents up_cp_zlei As DropDownList
    Protected WithEvents up_cp_pp_lei As DropDownList
    Protected WithEvents up_cp_pp_zlei As DropDownList
    Protected WithEvents up_cp_zt As CheckBox
    Protected WithEvents up_cp_newzt As CheckBox
    Protected WithEvents up_cp_goodzt As CheckBox
    Protected WithEvents up_cp_hotzt As CheckBox
    Protected WithEvents up_cp_vipdz As CheckBox
    Protected WithEvents up_cp_name As TextBox
    Protected WithEvents up_cp_image As FileUpload
    Protected WithEvents up_cp_image_url As TextBox
    Protected WithEvents up_cp_jg As TextBox
    Protected WithEvents up_cp_img As System.Web.UI.WebControls.Image
    Protected WithEvents up_cp_tj As CheckBox
    Protected WithEvents up_cp_tjjg As TextBox
    Protected WithEvents up_cp_yf As TextBox
    Protected WithEvents up_cp_ss As TextBox
    Protected WithEvents up_cp_cs As DropDownList
    Protected WithEvents up_cp_bz As TextBox
    Protected WithEvents up_shop_url As TextBox
    Protected WithEvents up_cp_keywords As TextBox
    Protected WithEvents up_cp_description As TextBox
    Protected WithEvents shop_annex_string As Label
    Protected WithEvents up_cp_nr As TextBox
    Protected WithEvents loadwebfile As CheckBox
    Protected WithEvents up_cp_ok As Button
    Protected WithEvents up_cp_ts As Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Shared helper object used for every query, setting read and text transform on this page.
    ''' </summary>
    Public ubb As New functionubb()
    ''' <summary>
    ''' Holds the single wn_cp row that Page_Load reads; the rest of the load code reads Rows(0)
    ''' from it.
    ''' </summary>
    Public up_cp_dt As New DataTable
    ''' <summary>
    ''' Turns a form template marker into HTML inputs named "form_text_" &amp; id, with w and h as
    ''' pixel width and height. items is a ";"-separated option list and values is the option to
    ''' preselect; for example, items "S;M;L" with values "M" gives three options with M selected.
    ''' </summary>
    Public Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal id As String, ByVal items As String, ByVal values As String) As String
        '替换文本单行文本
        a = a.Replace("文本单行", "<input type=""text"" name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc"" value=""" & values & """/>")
        '替换文本多行文本
        a = a.Replace("文本多行", "<textarea name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc"">" & values & "</textarea>")
        '替换文本密码
        a = a.Replace("文本密码", "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""password"" style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        '替换拉下菜单
        Dim pltime() As String = items.Split(";")
        ' The select, radio and checkbox branches run only when a is exactly the marker text, not
        ' when the marker is inside longer text. The three text markers above are replaced
        ' anywhere in a.
        If a = "拉下菜单" Then
            Dim textbox_options As String = "<select name=""form_text_" & id & """ id=""form_text_" & id & """>"
            For i = 0 To pltime.Length - 1
                ' Matching is exact and case-sensitive, so a value with extra spaces selects
                ' nothing.
                If pltime(i) = values Then
                    textbox_options = textbox_options & "<option selected=""True"">" & pltime(i) & "</option>"
                Else
                    textbox_options = textbox_options & "<option>" & pltime(i) & "</option>"
                End If
            Next
            textbox_options = textbox_options & "</select>"
            a = a.Replace("拉下菜单", textbox_options)
        End If
        '替换单选菜单
        If a = "单选菜单" Then
            Dim textbox_options As String = ""
            For i = 0 To pltime.Length - 1
                If pltime(i) = values Then
                    ' Every radio in the group shares the same name, so the browser posts only the
                    ' checked one under form_text_ & id.
                    textbox_options = textbox_options & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & pltime(i) & """ checked=""checked"">" & pltime(i) & "  "
                Else
                    textbox_options = textbox_options & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & pltime(i) & """ >" & pltime(i) & "  "
                End If
            Next
            a = a.Replace("单选菜单", textbox_options)
        End If
        '替换多选菜单
        If a = "多选菜单" Then
            Dim textbox_options As String = ""
            For i = 0 To pltime.Length - 1
                If pltime(i) = values Then
                    textbox_options = textbox_options & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & pltime(i) & """ checked=""checked"">" & pltime(i) & "  "
                Else
                    textbox_options = textbox_options & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & pltime(i) & """ >" & pltime(i) & "  "
                End If
            Next
            a = a.Replace("多选菜单", textbox_options)
        End If
        Return a
    End Function
    ''' <summary>
    ''' Runs on every request, postbacks included, so the product row and up_cp_image_url are always
    ''' current when the click handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Called before any data access.
        ubb.cms_anquan()
        ' CLng(Val(...)) turns a missing or non-numeric update_id into a number (for example "abc"
        ' gives 0). Rows(0) below then throws if no product has that id.
        up_cp_dt = ubb.tables("select cp_image,cp_name,cp_flei,cp_zlei,cp_pp_flei,cp_pp_zlei,cp_ss,cp_vipdz,cp_jg,cp_cs,cp_nr,cp_bz,cp_yf,cp_tj,cp_zt,cp_tjjg,cp_hotzt,cp_goodzt,cp_newzt,cp_shop_url,cp_keywords,cp_description,cp_annex from wn_cp where cp_id=" & CLng(Val(ubb.query_string("update_id"))))
        ' Set outside the IsPostBack check so the click handler knows the old image file name to
        ' delete when a new image is uploaded.
        up_cp_image_url.Text = up_cp_dt.Rows(0)("cp_image")
        ' Lists and inputs are filled only on the first request; on postback the values come from
        ' the posted form and view state, so refilling them here would overwrite the user's edits.
        If IsPostBack = False Then
            Dim dttable As New DataTable()
            dttable = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=0 order by cp_lei_id asc")
            up_cp_lei.DataSource = dttable
            up_cp_lei.DataTextField = "cp_lei_bt"
            up_cp_lei.DataValueField = "cp_lei_id"
            up_cp_lei.DataBind()
            ' The "-1" placeholder at index 0 is disabled so it can't be picked; the click handler
            ' rejects "-1" as no choice.
            up_cp_lei.Items.Insert(0, New ListItem("请选择商品的分类", "-1"))
            up_cp_lei.Items(0).Attributes.Add("disabled", "disabled")

            ' Selecting the saved parent category must happen before the child query, because that
            ' query uses up_cp_lei.Text as its parent id.
            up_cp_lei.Text = up_cp_dt.Rows(0)("cp_flei")
            ' Subcategories are the wn_cp_lei rows whose cp_lei_fid equals the parent id; if there
            ' are none, the child list is left as it is.
            Dim dttable_100 As DataTable = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=" & up_cp_lei.Text & " order by cp_lei_id asc")
            If dttable_100.Rows.Count > 0 Then
                up_cp_zlei.DataSource = dttable_100
                up_cp_zlei.DataTextField = "cp_lei_bt"
                up_cp_zlei.DataValueField = "cp_lei_id"
                up_cp_zlei.DataBind()
                up_cp_zlei.Items.Insert(0, New ListItem("请选择商品子分类", "-1"))
                up_cp_zlei.Items(0).Attributes.Add("disabled", "disabled")
                up_cp_zlei.Visible = True
                up_cp_zlei.Text = up_cp_dt.Rows(0)("cp_zlei")
            End If
            Dim dttable_01 As New DataTable()
            dttable_01 = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=0 order by cp_pp_lei_id asc")
            up_cp_pp_lei.DataSource = dttable_01
            up_cp_pp_lei.DataTextField = "cp_pp_lei_bt"
            up_cp_pp_lei.DataValueField = "cp_pp_lei_id"
            up_cp_pp_lei.DataBind()
            up_cp_pp_lei.Items.Insert(0, New ListItem("请选择品牌分类", "-1"))
            up_cp_pp_lei.Items(0).Attributes.Add("disabled", "disabled")

            ' The string "False" marks a product with no brand; the click handler stores it when
            ' the brand list is on "-1". In that case the list stays on its placeholder and the
            ' query below uses "-1" as the parent id.
            If up_cp_dt.Rows(0)("cp_pp_flei") <> "False" Then up_cp_pp_lei.Text = up_cp_dt.Rows(0)("cp_pp_flei")
            Dim dttable_011 As New DataTable()
            dttable_011 = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=" & up_cp_pp_lei.Text)
            If dttable_011.Rows.Count > 0 Then
                up_cp_pp_zlei.DataSource = dttable_011
                up_cp_pp_zlei.DataTextField = "cp_pp_lei_bt"
                up_cp_pp_zlei.DataValueField = "cp_pp_lei_id"
                up_cp_pp_zlei.DataBind()
                up_cp_pp_zlei.Items.Insert(0, New ListItem("请选择品牌子分类", "-1"))
                up_cp_pp_zlei.Items(0).Attributes.Add("disabled", "disabled")
                ' The saved brand subcategory is selected after binding, so it must be one of the
                ' ids just loaded.
                up_cp_pp_zlei.Text = up_cp_dt.Rows(0)("cp_pp_zlei")
                up_cp_pp_zlei.Visible = True
            Else
                up_cp_pp_zlei.Visible = False
            End If

            ' Only some fields go through ubb.fnbb; the price, content, freight and flag fields
            ' are assigned raw.
            up_cp_name.Text = ubb.fnbb(up_cp_dt.Rows(0)("cp_name"))
            up_cp_ss.Text = ubb.fnbb(up_cp_dt.Rows(0)("cp_ss"))
            up_cp_jg.Text = up_cp_dt.Rows(0)("cp_jg")
            up_cp_cs.Text = up_cp_dt.Rows(0)("cp_cs")
            up_cp_nr.Text = up_cp_dt.Rows(0)("cp_nr")
            up_cp_bz.Text = ubb.fnbb(up_cp_dt.Rows(0)("cp_bz"))
            up_cp_yf.Text = up_cp_dt.Rows(0)("cp_yf")
            ' The check boxes rely on VB converting the stored column value to Boolean, such as
            ' the "True"/"False" text the click handler writes.
            up_cp_tj.Checked = up_cp_dt.Rows(0)("cp_tj")
            up_cp_vipdz.Checked = up_cp_dt.Rows(0)("cp_vipdz")
            up_cp_zt.Checked = up_cp_dt.Rows(0)("cp_zt")
            up_cp_tjjg.Text = up_cp_dt.Rows(0)("cp_tjjg")

            up_cp_hotzt.Checked = up_cp_dt.Rows(0)("cp_hotzt")
            up_cp_goodzt.Checked = up_cp_dt.Rows(0)("cp_goodzt")
            up_cp_newzt.Checked = up_cp_dt.Rows(0)("cp_newzt")
            ' The preview shows the thumbnail copy kept in the sl subfolder, not the full-size
            ' file.
            up_cp_img.ImageUrl = "../file_shopimages/sl/" & up_cp_dt.Rows(0)("cp_image")
            If up_cp_dt.Rows(0)("cp_shop_url") <> "False" Then up_shop_url.Text = up_cp_dt.Rows(0)("cp_shop_url")
            up_cp_keywords.Text = ubb.fnbb(up_cp_dt.Rows(0)("cp_keywords"))
            up_cp_description.Text = ubb.fnbb(up_cp_dt.Rows(0)("cp_description"))
            'cp_annex   首先寻找附表
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                Dim cp_form As String
                If up_cp_dt.Rows(0)("cp_zlei") <> "" Then
                    cp_form = up_cp_dt.Rows(0)("cp_zlei")
                Else
                    cp_form = up_cp_dt.Rows(0)("cp_flei")
                End If
                Try
                    Dim cp_form_id As String
                    cp_form_id = ubb.tables("select cp_lei_annex from wn_cp_lei where cp_lei_id=" & cp_form).Rows(0).Item("cp_lei_annex")
                    ' Both empty and "False" in cp_lei_annex mean the category has no extra form.
                    If cp_form_id <> "" And cp_form_id <> "False" Then
                        If ubb.scalar("select count(*) from wn_form where form_id =" & cp_form_id) > 0 Then
                            ' form_from holds the template text that the click handler splits on
                            ' "|" to read the posted extra fields.
                            shop_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & cp_form_id).rows(0).item("form_from")
                        Else
                            shop_annex_string.Text = ""
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

        End If
        up_cp_dt.Dispose()

    End Sub
    ''' <summary>
    ''' Validates the input, handles an optional image replacement, builds the extra-form string and
    ''' sends one update for the product named by update_id.
    ''' </summary>
    Protected Sub up_cp_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_ok.Click
        ' "-1" is the placeholder value of the category lists, so it counts as no choice.
        If up_cp_name.Text = "" Or up_cp_lei.Text = "-1" Or up_cp_zlei.Text = "-1" Then
            Response.Write("<script>alert('产品名称类比不能为空，请修改正后重试！');history.back();</script>")
            ' Response.End stops the request here, so nothing below runs after the alert is
            ' written.
            Response.End()
        Else
            Dim up_shoppp_fl As String
            If up_cp_pp_lei.Text = "-1" Then
                ' With no brand chosen, both brand columns get the "False" marker that Page_Load
                ' checks for.
                up_shoppp_fl = ",cp_pp_flei='False',cp_pp_zlei='False'"
            Else
                up_shoppp_fl = ",cp_pp_flei='" & up_cp_pp_lei.Text & "',cp_pp_zlei='" & up_cp_pp_zlei.Text & "'"
            End If
            '检查是否上传了图片
            Dim up_cp_image_string As String
            If up_cp_image.PostedFile.ContentLength > 0 Then
                Dim fileName As String = up_cp_image.FileName
                Dim exte As String = Path.GetExtension(fileName)
                Dim filecontentLength As String = up_cp_image.PostedFile.ContentLength
                ' pz_kb from web_config.xml is in kilobytes of 1000 bytes. For example, pz_kb 200
                ' allows 200000 bytes, so a 250000-byte file is rejected.
                If filecontentLength > ubb.xml_tables("web_config.xml", "pz_kb") * 1000 Then
                    Response.Write("<script>alert('上传的图片不能大于" & ubb.xml_tables("web_config.xml", "pz_kb") & "kb！');history.back();</script>")
                    Response.End()
                Else
                    ' The extension test is case-sensitive: only .jpg, .JPG, .gif and .GIF pass,
                    ' so ".Jpg" or ".png" gets the format alert.
                    If exte = ".jpg" Or exte = ".JPG" Or exte = ".gif" Or exte = ".GIF" Then
                        '删除原来的图片
                        File.Delete(Server.MapPath("../file_shopimages/" & up_cp_image_url.Text))
                        File.Delete(Server.MapPath("../file_shopimages/sl/" & up_cp_image_url.Text))
                        '图片还有开始保存
                        Dim str_dataruku_120 As String = DateTime.Now.ToString("MM-dd-HH-mm-ss-yyyy-")
                        Dim sz_01_120 As Single = VBMath.Rnd()
                        ' The new name is the time stamp in MM-dd-HH-mm-ss-yyyy- form plus the
                        ' random Single's digits after "0." (0.7055475 gives "7055475") plus the
                        ' original extension. Any spaces are then removed.
                        Dim updir_01_120 As String = Replace(str_dataruku_120 & sz_01_120.ToString.Substring(2) & exte, " ", "", 1, , CompareMethod.Binary)
                        up_cp_image.SaveAs(Server.MapPath("../file_shopimages/" & updir_01_120))
                        Dim updir_02_120 As String = Server.MapPath("../file_shopimages/" & updir_01_120)
                        ' The same pz_px setting is used for both thumbnail width and height.
                        Dim cp_pz_x_120 As Integer = ubb.xml_tables("web_config.xml", "pz_px")
                        Dim cp_pz_h_120 As Integer = ubb.xml_tables("web_config.xml", "pz_px")
                        Dim cp_pz_type_120 As String = "cutWH"
                        Dim updir_03_120 As String = Server.MapPath("../file_shopimages/sl/" & updir_01_120)
                        functionubb.MakeThumbnail(updir_02_120, updir_03_120, cp_pz_x_120, cp_pz_h_120, cp_pz_type_120)
                        ' Starts with a comma so it can be appended to the SET list; it stays
                        ' empty when no file was posted.
                        up_cp_image_string = ",cp_image='" & updir_01_120 & "'"
                    Else
                        Response.Write("<script>alert('上传的图片格式不正确！');history.back();</script>")
                        Response.End()
                    End If
                End If
            Else
                up_cp_image_string = ""
            End If
            Dim cp_zt_newsup As String
            ' When any status flag is checked, cp_zt_px is set to the current time. Otherwise
            ' cp_zt_newsup stays Nothing, which concatenates as an empty string and leaves the
            ' column unchanged.
            If up_cp_zt.Checked = True Or up_cp_tj.Checked = True Or up_cp_hotzt.Checked = True Or up_cp_goodzt.Checked = True Or up_cp_newzt.Checked = True Then
                cp_zt_newsup = ",cp_zt_px='" & Now & "'"
            End If
            'cp_annex
            Dim cp_nr_120 As String
            cp_nr_120 = up_cp_nr.Text
            If loadwebfile.Checked = True Then
                ' The content returned by ubb.loadwebimg is both saved and shown back in the
                ' editor.
                cp_nr_120 = ubb.loadwebimg(cp_nr_120)
                up_cp_nr.Text = cp_nr_120
            End If
            '生成UBBURL字符串
            Dim shop_string_urlbb As String = "False"
            If up_shop_url.Text <> "" Then
                shop_string_urlbb = ubb.nbb(up_shop_url.Text)
            End If
            Dim shop_string_annex As String = ""
            If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                If shop_annex_string.Text <> "" Then
                    Dim annex_fromtext1 = shop_annex_string.Text.ToString
                    ' Each "|" part of the template yields one field. Its label is the text before
                    ' the first comma and its value is the posted form_text_ & position. For
                    ' example, "Color,...|Size,..." with posted Red and XL gives
                    ' "Color∷Red‖Size∷XL" after the leading separator is removed.
                    Dim annex_fromtext() As String = annex_fromtext1.Split("|")
                    For i = 0 To annex_fromtext.Length - 1
                        shop_string_annex = shop_string_annex & "‖" & annex_fromtext(i).Split(",")(0) & "∷" & Request.Form("form_text_" & i)
                    Next
                    ' Spaces are stripped from labels and values alike, then Remove(0, 1) drops
                    ' the leading "‖" that the loop puts before the first pair.
                    shop_string_annex = ubb.nbb(shop_string_annex.Replace(" ", "").Remove(0, 1))
                End If
            End If

            ' Check box states are written as their Boolean text, "True" or "False". cp_yf is the
            ' only unquoted value: Val parses it and InvariantCulture keeps "." as the decimal
            ' point, so "12.5" is stored as 12.5. The optional status, brand and image parts are
            ' appended last.
            Dim add_shop_sql_100 As String = "update wn_cp set cp_name='" & ubb.nbb((up_cp_name.Text)) & "',cp_ss='" & ubb.nbb((up_cp_ss.Text)) & "',cp_vipdz='" & up_cp_vipdz.Checked & "',cp_jg='" & ubb.nbb((up_cp_jg.Text)) & "',cp_tjjg='" & ubb.nbb((up_cp_tjjg.Text)) & "',cp_tj='" & up_cp_tj.Checked & "',cp_bz='" & ubb.nbb((up_cp_bz.Text)) & "',cp_cs='" & ubb.nbb((up_cp_cs.Text)) & "',cp_yf=" & Val(up_cp_yf.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",cp_nr='" & ubb.nbb(cp_nr_120) & "' ,cp_hotzt='" & up_cp_hotzt.Checked & "' ,cp_goodzt='" & up_cp_goodzt.Checked & "' ,cp_newzt='" & up_cp_newzt.Checked & "',cp_zt='" & up_cp_zt.Checked & "',cp_shop_url='" & shop_string_urlbb & "',cp_keywords='" & ubb.nbb((up_cp_keywords.Text)) & "',cp_description='" & ubb.nbb((up_cp_description.Text)) & "',cp_annex='" & shop_string_annex & "',cp_flei='" & up_cp_lei.Text & "',cp_zlei='" & up_cp_zlei.Text & "'" & cp_zt_newsup & up_shoppp_fl & up_cp_image_string
            ubb.sql_execute(add_shop_sql_100 & "where cp_id=" & CLng(Val(ubb.query_string("update_id"))))
            up_cp_ts.Text = "修改成功"
        End If
    End Sub

    ''' <summary>
    ''' Reloads the subcategory list for the newly chosen parent and refreshes the extra-form
    ''' template for that parent.
    ''' </summary>
    Protected Sub up_cp_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_lei.SelectedIndexChanged
        Dim dttable_02 As New DataTable()
        dttable_02 = ubb.tables("select cp_lei_bt,cp_lei_id,cp_lei_annex from wn_cp_lei where cp_lei_fid=" & up_cp_lei.Text)
        up_cp_zlei.DataSource = dttable_02
        up_cp_zlei.DataTextField = "cp_lei_bt"
        up_cp_zlei.DataValueField = "cp_lei_id"
        ' Unlike Page_Load, this rebind inserts no "-1" placeholder, so the first subcategory
        ' becomes the selected one.
        up_cp_zlei.DataBind()
        If dttable_02.Rows.Count > 0 Then
            up_cp_zlei.Visible = True
        Else
            up_cp_zlei.Visible = False
        End If
        If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then


            Dim cp_form_id As String
            ' Looks up the extra form on the parent category; the label is cleared when that
            ' category has no form or the form row is missing.
            cp_form_id = ubb.tables("select cp_lei_annex from wn_cp_lei where cp_lei_id=" & up_cp_lei.Text).Rows(0).Item("cp_lei_annex")
            If cp_form_id <> "" And cp_form_id <> "False" Then
                If ubb.scalar("select count(*) from wn_form where form_id =" & cp_form_id) > 0 Then
                    shop_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & cp_form_id).rows(0).item("form_from")
                Else
                    shop_annex_string.Text = ""
                End If
            Else
                shop_annex_string.Text = ""
            End If

        End If
        dttable_02.Dispose()
        ' ListItem attributes are not kept in view state, so the placeholder must be disabled
        ' again after each postback.
        up_cp_lei.Items(0).Attributes.Add("disabled", "disabled")

    End Sub
    ''' <summary>
    ''' Same rebuild as for the category list, for the brand subcategory list only; no extra form is
    ''' involved.
    ''' </summary>
    Protected Sub up_cp_pp_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_pp_lei.SelectedIndexChanged
        Dim dttable_02 As New DataTable()
        dttable_02 = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=" & up_cp_pp_lei.Text)
        up_cp_pp_zlei.DataSource = dttable_02
        up_cp_pp_zlei.DataTextField = "cp_pp_lei_bt"
        up_cp_pp_zlei.DataValueField = "cp_pp_lei_id"
        up_cp_pp_zlei.DataBind()
        If dttable_02.Rows.Count > 0 Then
            up_cp_pp_zlei.Visible = True
        Else
            up_cp_pp_zlei.Visible = False
        End If
        dttable_02.Dispose()
        up_cp_pp_lei.Items(0).Attributes.Add("disabled", "disabled")
    End Sub
    ''' <summary>
    ''' When a real subcategory is picked, its extra form replaces the parent's. If the subcategory
    ''' has no form, the label is left unchanged.
    ''' </summary>
    Protected Sub up_cp_zlei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_zlei.SelectedIndexChanged
        If up_cp_zlei.Text <> "-1" And ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
            Dim cp_form_id As String
            cp_form_id = ubb.tables("select cp_lei_annex from wn_cp_lei where cp_lei_id=" & up_cp_zlei.Text).Rows(0).Item("cp_lei_annex")
            If cp_form_id <> "" And cp_form_id <> "False" Then
                If ubb.scalar("select count(*) from wn_form where form_id =" & cp_form_id) > 0 Then
                    shop_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & cp_form_id).rows(0).item("form_from")
                Else
                    shop_annex_string.Text = ""
                End If
            End If
        End If
    End Sub

End Class
