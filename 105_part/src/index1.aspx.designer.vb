Option Strict On
Option Explicit On

Partial Class parrot_admin_peizhi_css_index1_2

    '''<summary>
    '''pz_index_newtj 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_index_newtj As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''pz_css_news_top_lefttable_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_top_lefttable_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_top_lefttable_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_top_lefttable_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_top_lefttable_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_top_lefttable_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_top_lefttable_pximages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_top_lefttable_pximages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_news_top_lefttable_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_news_top_lefttable_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_news_top_lefttable_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_news_top_lefttable_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
