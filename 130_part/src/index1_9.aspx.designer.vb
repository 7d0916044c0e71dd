Option Strict On
Option Explicit On


Partial Public Class parrot_admin_peizhi_css_index1_9

    '''<summary>
    '''pz_css_dc_xs_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_dc_xs_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_dc_xs_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_dc_xs_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_dc_xs_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_dc_xs_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_dc_xs_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_dc_xs_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_dc_xs_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_dc_xs_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
