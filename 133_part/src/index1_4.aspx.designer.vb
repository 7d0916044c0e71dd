Option Strict On
Option Explicit On


Partial Public Class parrot_admin_peizhi_css_index1_4

    '''<summary>
    '''pz_css_news_tables_textpadding 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables_textpadding As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables2_textpadding 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables2_textpadding As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables2_text 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables2_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables2_border 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables2_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables2_bgimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables2_bgimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables2_bgimages2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables2_bgimages2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables_tbimages 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables_tbimages As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_news_tables_tbimagess 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_news_tables_tbimagess As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_news_tables_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_news_tables_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_news_tables_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_news_tables_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
