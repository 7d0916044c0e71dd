Partial Public Class parrot_admin_peizhi_css_index1_10

    '''<summary>
    '''pz_css_shop_nav_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_nav_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_nav_stype 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_nav_stype As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''pz_css_shop_nav_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_nav_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_nav_texts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_nav_texts As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_nav_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_nav_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_pp_nav_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_pp_nav_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_navs_img 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_navs_img As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_shop_navs_imgpaddingleft 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_shop_navs_imgpaddingleft As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_shop_nav_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_shop_nav_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_shop_nav_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_shop_nav_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
