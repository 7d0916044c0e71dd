Partial Public Class parrot_admin_peizhi_css_index1_8

    '''<summary>
    '''pz_css_shop_hot_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_hot_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_hot_nav_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_hot_nav_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_hot_nav_bgimagess 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_hot_nav_bgimagess As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_hot_nav_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_hot_nav_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_hot_nav_texts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_hot_nav_texts As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_shop_hot_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_shop_hot_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_shop_hot_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_shop_hot_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
