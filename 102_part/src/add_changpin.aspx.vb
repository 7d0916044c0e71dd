Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Public Class qiye_admin_admin_add_changpin
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper instance behind every database query, config lookup, text filter and security
    ''' call on this page; created once per page instance, so one request uses the same object
    ''' throughout.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Builds HTML for a form field from a marker word. The three text markers (single-line,
    ''' multi-line, password) are swapped by Replace wherever they occur in a. The select, radio and
    ''' checkbox markers are expanded only when a is exactly the marker. Every generated control is
    ''' named and identified as form_text_ plus id, and w and h become its pixel width and height.
    ''' </summary>
    Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal id As String, ByVal values As String) As String
        a = a.Replace("文本单行", "<input type=""text"" name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        a = a.Replace("文本多行", "<textarea name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""></textarea>")
        a = a.Replace("文本密码", "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""password"" style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        ' values is a semicolon-separated option list. For example "red;green" gives two options.
        ' An empty values still yields one empty entry, so one blank option or button is emitted.
        Dim newchar() As Char = {";"c}
        Dim myarray() As String = values.Split(newchar)
        If a = "拉下菜单" Then
            Dim _xl As String = "<select name=""form_text_" & id & """ id=""form_text_" & id & """>"
            For i = 0 To myarray.Length - 1
                _xl = _xl & "<option>" & myarray(i) & "</option>"
            Next
            _xl = _xl & "</select>"
            a = a.Replace("拉下菜单", _xl)
        End If
        If a = "单选菜单" Then
            Dim _xl As String = ""
            For i = 0 To myarray.Length - 1
                ' All radio buttons share one name, so the browser submits only the checked value
                ' under form_text_id.
                _xl = _xl & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & myarray(i) & """>" & myarray(i) & "  "
            Next
            a = a.Replace("单选菜单", _xl)
        End If
        If a = "多选菜单" Then
            Dim _xl As String = ""
            For i = 0 To myarray.Length - 1
                ' Checkboxes share one name, so every checked value is posted under the same
                ' form_text_id key.
                _xl = _xl & "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & myarray(i) & """>" & myarray(i) & "  "
            Next
            a = a.Replace("多选菜单", _xl)
        End If
        form_replace_text = a
    End Function

    Protected WithEvents add_cp_lei As System.Web.UI.WebControls.DropDownList

    Protected WithEvents add_cp_zlei As System.Web.UI.WebControls.DropDownList

    Protected WithEvents add_cp_pp_lei As System.Web.UI.WebControls.DropDownList

    Protected WithEvents add_cp_pp_zlei As System.Web.UI.WebControls.DropDownList

    Protected WithEvents add_cp_zt As System.Web.UI.WebControls.CheckBox

    Protected WithEvents add_cp_newzt As System.Web.UI.WebControls.CheckBox

    Protected WithEvents add_cp_goodzt As System.Web.UI.WebControls.CheckBox

    Protected WithEvents add_cp_hotzt As System.Web.UI.WebControls.CheckBox

    Protected WithEvents add_cp_vipdz As System.Web.UI.WebControls.CheckBox

    Protected WithEvents add_cp_name As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_cp_image As System.Web.UI.WebControls.FileUpload

    Protected WithEvents add_cp_jg As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_cp_tj As System.Web.UI.WebControls.CheckBox

    Protected WithEvents add_cp_tjjg As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_cp_yf As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_cp_ss As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_cp_cs As System.Web.UI.WebControls.DropDownList

    Protected WithEvents add_cp_bz As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_shop_url As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_cp_keywords As System.Web.UI.WebControls.TextBox

    Protected WithEvents add_cp_description As System.Web.UI.WebControls.TextBox

    Protected WithEvents shop_annex_string As System.Web.UI.WebControls.Label

    Protected WithEvents add_cp_nr As System.Web.UI.WebControls.TextBox

    Protected WithEvents loadwebfile As System.Web.UI.WebControls.CheckBox

    Protected WithEvents add_cp_ok As System.Web.UI.WebControls.Button

    Protected WithEvents add_cp_ts As System.Web.UI.WebControls.Label

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before any data is loaded or any handler
        ' runs.
        ubb.cms_anquan()

        ' The top-level lists are bound only on the first request. On postbacks their items and
        ' selection come back from view state, so rebinding here would reset the user's choice.
        If Not IsPostBack Then
            ' Top-level product categories are the rows whose parent id (fid) is 0. The id column
            ' becomes the item value that later handlers convert with CLng.
            add_cp_lei.DataSource = ubb.tables("select cp_lei_bt,cp_lei_id from wn_cp_lei where cp_lei_fid=0 order by cp_lei_id asc")
            add_cp_lei.DataTextField = "cp_lei_bt"
            add_cp_lei.DataValueField = "cp_lei_id"
            add_cp_lei.DataBind()
            ' The "-1" placeholder heads the list and is disabled so it cannot be picked again.
            ' The save handler treats "-1" as "no category chosen".
            add_cp_lei.Items.Insert(0, New System.Web.UI.WebControls.ListItem("请选择商品分类", "-1"))
            add_cp_lei.Items(0).Attributes.Add("disabled", "disabled")

            ' Top-level brand categories, loaded the same way as the product categories. The brand
            ' is optional: "-1" is stored as "False" on save.
            add_cp_pp_lei.DataSource = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=0 order by cp_pp_lei_id asc")
            add_cp_pp_lei.DataTextField = "cp_pp_lei_bt"
            add_cp_pp_lei.DataValueField = "cp_pp_lei_id"
            add_cp_pp_lei.DataBind()
            add_cp_pp_lei.Items.Insert(0, New System.Web.UI.WebControls.ListItem("请选择品牌分类", "-1"))
            add_cp_pp_lei.Items(0).Attributes.Add("disabled", "disabled")
        End If

    End Sub
    Protected Sub add_cp_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_ok.Click
        ' Category, price and freight are required. On failure the script alert sends the browser
        ' back, and Response.End stops the request before any file is saved or row inserted.
        If add_cp_lei.Text = "-1" Or add_cp_jg.Text = "" Or add_cp_yf.Text = "" Then
            Response.Write("<script>alert('有必填项未填请修正后重试！');history.back();</script>")
            Response.End()
        Else
            Dim add_cp_image_ext As String
            Dim add_cp_image_filename As String = add_cp_image.FileName
            add_cp_image_ext = System.IO.Path.GetExtension(add_cp_image_filename)
            Dim add_cp_image_size As Integer
            add_cp_image_size = add_cp_image.PostedFile.ContentLength
            ' The pz_kb config value is in kilobytes, scaled by 1000 rather than 1024. For
            ' example, pz_kb "200" allows up to 200000 bytes. The size test comes before the
            ' extension test, so an oversized file is reported as too large whatever its type.
            If add_cp_image_size > CDbl(ubb.xml_tables("web_config.xml", "pz_kb")) * 1000 Then
                Response.Write("<script>alert('上传的图片不能大于" & ubb.xml_tables("web_config.xml", "pz_kb") & "kb！');history.back();</script>")
                Response.End()
            ElseIf add_cp_image_ext = ".jpg" Or add_cp_image_ext = ".JPG" Or add_cp_image_ext = ".gif" Or add_cp_image_ext = ".GIF" Then
                ' The stored name is a timestamp plus the digits of a random fraction after "0.",
                ' then the original extension. For example, 03-14-09-26-53-2024- plus 7055475 plus
                ' .jpg. Spaces are stripped from the result.
                Dim add_cp_image_paths As String = DateTime.Now.ToString("MM-dd-HH-mm-ss-yyyy-")
                Dim add_cp_image_path As String = Replace(add_cp_image_paths & Rnd().ToString.Substring(2) & add_cp_image_ext, " ", "")
                add_cp_image.SaveAs(Server.MapPath("../file_shopimages/" & add_cp_image_path))

                '开始生成缩略图
                Dim originalImage As System.String = Server.MapPath("../file_shopimages/" & add_cp_image_path)
                ' Both thumbnail dimensions come from the single pz_px setting, so the thumbnail
                ' box is square.
                Dim pz_kb As Integer = CInt(ubb.xml_tables("web_config.xml", "pz_px"))
                Dim pz_kk As Integer = CInt(ubb.xml_tables("web_config.xml", "pz_px"))
                Dim sc As String = "cutWH" '裁切结尾
                Dim thumbnailImage As System.String = Server.MapPath("../file_shopimages/sl/" & add_cp_image_path)
                ' The thumbnail has the same file name as the original but sits in the sl
                ' subfolder. Only add_cp_image_path is stored in the database, and it serves for
                ' both files.
                functionubb.MakeThumbnail(originalImage, thumbnailImage, pz_kb, pz_kk, sc)

                ' The item number is the compact timestamp (MMddHHmmssyyyy) followed by the digits
                ' of a fresh Rnd value.
                Dim shop_hhs As String = DateTime.Now.ToString("MMddHHmmssyyyy") '货号生成
                Dim shop_hh As String = shop_hhs & Rnd().ToString.Substring(2)

                Dim shop_tittle_add As String
                ' With no name entered, the uploaded file's name without its extension becomes the
                ' product title. For example, "shoe.jpg" becomes "shoe".
                If add_cp_name.Text = "" Then
                    shop_tittle_add = add_cp_image.FileName.Substring(0, add_cp_image.FileName.LastIndexOf("."))
                Else
                    shop_tittle_add = add_cp_name.Text
                End If
                Dim shop_ppfz() As String
                ReDim shop_ppfz(1)
                ' With no brand chosen, both brand columns are stored as the text "False" rather
                ' than left empty.
                If add_cp_pp_lei.Text = "-1" Then
                    shop_ppfz(0) = "False"
                    shop_ppfz(1) = "False"
                Else
                    shop_ppfz(0) = add_cp_pp_lei.Text
                    shop_ppfz(1) = add_cp_pp_zlei.Text
                End If

                '正则表达式采集内容
                Dim shop_nr As String = add_cp_nr.Text
                ' When the option is checked, the content is passed through ubb.loadwebimg and
                ' written back into the textbox. This way the page shows the same content that is
                ' being stored.
                If loadwebfile.Checked = True Then
                    shop_nr = ubb.loadwebimg(shop_nr)
                    add_cp_nr.Text = shop_nr
                End If

                Dim shop_url As String
                shop_url = "False"
                ' The URL column also uses the "False" text when the field is blank.
                If add_shop_url.Text <> "" Then
                    shop_url = ubb.nbb(add_shop_url.Text)
                End If

                Dim shop_xls As String = ""
                ' Extra attribute values are collected only when the form feature is switched on
                ' in red_parrot.xml and a form definition was loaded into shop_annex_string by a
                ' category handler.
                If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
                    If shop_annex_string.Text <> "" Then
                        ' Each "|" entry of the definition supplies its label as the text before
                        ' the first comma. The posted value is read by position from form_text_0,
                        ' form_text_1 and so on. For example, definition "Color,x|Size,y" with
                        ' posted "red" and "L" becomes "‖Color∷red‖Size∷L".
                        Dim myStrings As String() = (shop_annex_string.Text.ToString).Split("|"c)
                        For i = 0 To myStrings.Length - 1
                            shop_xls = shop_xls & "‖" & myStrings(i).Split(","c)(0) & "∷" & Request.Form.Item("form_text_" & i)
                        Next
                        ' All spaces are removed from labels and values. Remove(0, 1) drops the
                        ' leading separator, giving "Color∷red‖Size∷L".
                        shop_xls = ubb.nbb(shop_xls.Replace(" ", "").Remove(0, 1))
                    End If
                End If
                ' Most text values go through ubb.nbb before being quoted. The checkbox states are
                ' written as the strings "True" or "False". shop_url and shop_xls were already
                ' filtered above.
                ubb.sql_execute("insert into wn_cp(cp_flei,cp_zlei,cp_pp_flei,cp_pp_zlei,cp_name,cp_ss,cp_jg,cp_tjjg,cp_tj,cp_bz,cp_cs,cp_nr,cp_hh,cp_image,cp_yf,cp_zt,cp_newzt,cp_goodzt,cp_hotzt,cp_shop_url,cp_keywords,cp_description,cp_vipdz,cp_annex)values('" & _
                ubb.nbb(add_cp_lei.Text) & "','" & _
                ubb.nbb(add_cp_zlei.Text) & "','" & _
                ubb.nbb(shop_ppfz(0)) & "','" & _
                ubb.nbb(shop_ppfz(1)) & "','" & _
                ubb.nbb(shop_tittle_add) & "','" & _
                ubb.nbb(add_cp_ss.Text) & "','" & _
                ubb.nbb(add_cp_jg.Text) & "','" & _
                ubb.nbb(add_cp_tjjg.Text) & "','" & _
                add_cp_tj.Checked & "','" & _
                ubb.nbb(add_cp_bz.Text) & "','" & _
                ubb.nbb(add_cp_cs.Text) & "','" & _
                ubb.nbb(shop_nr) & "','" & _
                shop_hh & "','" & _
                add_cp_image_path & "'," & _
                Val(add_cp_yf.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & _
                add_cp_zt.Checked & "','" & _
                add_cp_newzt.Checked & "','" & _
                add_cp_goodzt.Checked & "','" & _
                add_cp_hotzt.Checked & "','" & _
                shop_url & "','" & _
                ubb.nbb(add_cp_keywords.Text) & "','" & _
                ubb.nbb(add_cp_description.Text) & "','" & _
                add_cp_vipdz.Checked & "','" & _
                shop_xls & "')")
                add_cp_ts.Text = "添加成功"
            Else
                Response.Write("<script>alert('上传的图片格式不正确！请修正后重试。');history.back();</script>")
                Response.End()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the subcategory list to the children of the chosen category. CLng raises an
    ''' exception if the selected value is not numeric.
    ''' </summary>
    Protected Sub add_cp_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_lei.SelectedIndexChanged
        Dim dstab As New DataTable
        dstab = ubb.tables("select cp_lei_bt,cp_lei_id,cp_lei_annex from wn_cp_lei where cp_lei_fid=" & CLng(add_cp_lei.Text))
        add_cp_zlei.DataSource = dstab
        add_cp_zlei.DataTextField = "cp_lei_bt"
        add_cp_zlei.DataValueField = "cp_lei_id"
        add_cp_zlei.DataBind()
        ' The subcategory list is hidden when the chosen category has no children.
        If dstab.Rows.Count > 0 Then
            add_cp_zlei.Visible = True
        Else
            add_cp_zlei.Visible = False
        End If
        If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
            ' Rows(0) expects the category row to exist. An annex value of "" or "False" means the
            ' category has no attached form.
            Dim cp_lei_annex As String = ubb.tables("select cp_lei_annex from wn_cp_lei where cp_lei_id=" & CLng(add_cp_lei.Text)).Rows(0).Item("cp_lei_annex")
            If cp_lei_annex <> "" And cp_lei_annex <> "False" Then
                ' The form definition is loaded only if the referenced wn_form row exists;
                ' otherwise the definition label is cleared, so no attribute values are collected
                ' on save.
                If ubb.scalar("select count(*) from wn_form where form_id =" & cp_lei_annex) > 0 Then
                    shop_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & cp_lei_annex).rows(0).item("form_from")
                Else
                    shop_annex_string.Text = ""
                End If
            Else
                shop_annex_string.Text = ""
            End If
        End If
        dstab.Dispose()
        ' Attributes on list items are not kept in view state, so the placeholder must be disabled
        ' again after every postback that re-renders the list.
        add_cp_lei.Items(0).Attributes.Add("disabled", "disabled")
    End Sub
    Protected Sub add_cp_pp_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_pp_lei.SelectedIndexChanged
        Dim dstab As New DataTable
        ' Same child-list binding as for product categories, but for brands. No form definition is
        ' involved.
        dstab = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=" & CLng(add_cp_pp_lei.Text))
        add_cp_pp_zlei.DataSource = dstab
        add_cp_pp_zlei.DataTextField = "cp_pp_lei_bt"
        add_cp_pp_zlei.DataValueField = "cp_pp_lei_id"
        add_cp_pp_zlei.DataBind()
        If dstab.Rows.Count > 0 Then
            add_cp_pp_zlei.Visible = True
        Else
            add_cp_pp_zlei.Visible = False
        End If
        dstab.Dispose()
        add_cp_pp_lei.Items(0).Attributes.Add("disabled", "disabled")
    End Sub
    ''' <summary>
    ''' Reloads the form definition for the chosen subcategory. Unlike the top-level handler, an
    ''' annex value of "" or "False" here leaves the current definition label unchanged, so the
    ''' parent category's form stays in effect.
    ''' </summary>
    Protected Sub add_cp_zlei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_zlei.SelectedIndexChanged
        If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
            Dim cp_lei_annex As String = ubb.tables("select cp_lei_annex from wn_cp_lei where cp_lei_id=" & CLng(add_cp_zlei.Text)).Rows(0).Item("cp_lei_annex")
            If cp_lei_annex <> "" And cp_lei_annex <> "False" Then
                If ubb.scalar("select count(*) from wn_form where form_id =" & cp_lei_annex) > 0 Then
                    shop_annex_string.Text = ubb.tables("select form_from from wn_form where form_id=" & cp_lei_annex).rows(0).item("form_from")
                Else
                    shop_annex_string.Text = ""
                End If
            End If
        End If
    End Sub
End Class
