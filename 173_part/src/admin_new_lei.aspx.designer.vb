Partial Public Class qiye_admin_admin_new_lei

    '''<summary>
    '''add_new_flei_id 控件。
    '''</summary>
    Protected WithEvents add_new_flei_id As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_flei_bt 控件。
    '''</summary>
    Protected WithEvents add_new_flei_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_lei_pag 控件。
    '''</summary>
    Protected WithEvents add_new_lei_pag As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_bt 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_photo 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_photo As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''add_new_zlei_catgory 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_catgory As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_annex 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_annex As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_new_zlei_keywords 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_keywords As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_description 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_description As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_wz 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_wz As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_new_zlei_px 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_px As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_jsnumber 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_jsnumber As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_lei_photo_width 控件。
    '''</summary>
    Protected WithEvents add_new_lei_photo_width As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_lei_photo_height 控件。
    '''</summary>
    Protected WithEvents add_new_lei_photo_height As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_lei_photo_itemcount 控件。
    '''</summary>
    Protected WithEvents add_new_lei_photo_itemcount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_lei_photo_style 控件。
    '''</summary>
    Protected WithEvents add_new_lei_photo_style As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_new_zlei_formwork 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_formwork As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_diycode 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_diycode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_binding_table 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_binding_table As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_binding_text 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_binding_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_tougao 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_tougao As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_new_zlei_tougao_sh 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_tougao_sh As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''add_new_zlei_topmuch 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_topmuch As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_colormuch 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_colormuch As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_navcatgory 控件。
    '''</summary>
    Protected WithEvents add_navcatgory As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_navpx 控件。
    '''</summary>
    Protected WithEvents add_navpx As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_zlei_ok 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''add_new_zlei_ts 控件。
    '''</summary>
    Protected WithEvents add_new_zlei_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''up_new_zlei_bt 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_photo 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_photo As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''up_new_zlei_catgory 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_catgory As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_catgory_select 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_catgory_select As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''up_new_zlei_annex 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_annex As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''up_new_zlei_annex_select 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_annex_select As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''up_new_zlei_keywords 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_keywords As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_description 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_description As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_wz 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_wz As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''up_new_zlei_px 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_px As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_jsnumber 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_jsnumber As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_lei_photo_width 控件。
    '''</summary>
    Protected WithEvents up_new_lei_photo_width As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_lei_photo_height 控件。
    '''</summary>
    Protected WithEvents up_new_lei_photo_height As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_lei_photo_itemcount 控件。
    '''</summary>
    Protected WithEvents up_new_lei_photo_itemcount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_lei_photo_style 控件。
    '''</summary>
    Protected WithEvents up_new_lei_photo_style As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''up_new_lei_photo_px 控件。
    '''</summary>
    Protected WithEvents up_new_lei_photo_px As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''up_new_zlei_formwork 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_formwork As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_lei_formwork_select 控件。
    '''</summary>
    Protected WithEvents up_new_lei_formwork_select As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''up_new_zlei_diycode 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_diycode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_binding_table 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_binding_table As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_binding_select 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_binding_select As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''up_new_zlei_binding_text 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_binding_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_tougao_sh 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_tougao_sh As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''up_new_zlei_tougao 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_tougao As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''up_new_zlei_topmuch 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_topmuch As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_much_select 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_much_select As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''up_new_zlei_colormuch 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_colormuch As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_navcatgory 控件。
    '''</summary>
    Protected WithEvents up_navcatgory As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''up_navpx 控件。
    '''</summary>
    Protected WithEvents up_navpx As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_new_zlei_ok 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''up_new_zlei_ts 控件。
    '''</summary>
    Protected WithEvents up_new_zlei_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
