Option Strict On
Option Explicit On


Partial Public Class parrot_admin_peizhi_css_index1_13

    '''<summary>
    '''pz_css_dh_div_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_dh_div_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_dh_div_bgcorlor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_dh_div_bgcorlor As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_dh_div_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_dh_div_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_dh_div_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_dh_div_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_dh_div_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_dh_div_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_Description_div_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_Description_div_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
