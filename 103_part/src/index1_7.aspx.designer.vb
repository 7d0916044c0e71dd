Option Strict On
Option Explicit On


Partial Public Class parrot_admin_peizhi_css_index1_7

    '''<summary>
    '''pz_css_shop_table_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_table_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_table_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_table_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_table_texts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_table_texts As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_table_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_table_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_shop_table_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_shop_table_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_shop_table_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_shop_table_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
