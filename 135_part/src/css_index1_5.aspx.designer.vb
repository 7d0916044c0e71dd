Option Strict On
Option Explicit On

Partial Public Class parrot_admin_peizhi_css_index1_5

    '''<summary>
    '''pz_css_nwz_nav_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_nwz_nav_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_nwz_nav_height 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_nwz_nav_height As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_wz_nav_align 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_align As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''pz_css_wz_nav_margin_left 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_margin_left As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_wz_nav_size 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_size As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_wz_nav_weight 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_weight As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''pz_css_wz_nav_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_wz_nav_hover 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_hover As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_wz_nav_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_wz_nav_bgimagess 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_wz_nav_bgimagess As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_wz_nav_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_wz_nav_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_wz_nav_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_wz_nav_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
