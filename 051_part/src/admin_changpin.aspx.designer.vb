Partial Public Class qiye_admin_admin_changpin

    '''<summary>
    '''cp_sou_bt 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_sou_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''cp_sou_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_sou_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cp_sou_zlei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_sou_zlei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''data_cp 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents data_cp As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''cp_quantity_upverify 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_upverify As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_downverify 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_downverify As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_tjTrue 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_tjTrue As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_tjFalse 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_tjFalse As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_vipdzTrue 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_vipdzTrue As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_vipdzFalse 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_vipdzFalse As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_Print 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_Print As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_delete 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_delete As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_ztup 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_ztup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_ztdow 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_ztdow As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_newup 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_newup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_newdpw 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_newdpw As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_jpup 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_jpup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_jpdow 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_jpdow As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_hotup 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_hotup As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''upcp_hopdow 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents upcp_hopdow As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_quantity_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cp_quantity_zlei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_zlei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cp_quantity_lei_UpdatePanel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_lei_UpdatePanel As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''cp_quantity_uplei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_quantity_uplei As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cp_pp_quantity_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_pp_quantity_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cp_pp_quantity_zlei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_pp_quantity_zlei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cp_pp_quantity_lei_UpdatePanel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_pp_quantity_lei_UpdatePanel As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''cp_pp_quantity_uplei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_pp_quantity_uplei As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''shop_jgup0 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents shop_jgup0 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''shop_jgup1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents shop_jgup1 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''shop_jgup2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents shop_jgup2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''shop_jgup3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents shop_jgup3 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''shop_jgup4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents shop_jgup4 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''shop_jgupok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents shop_jgupok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''web_page 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
