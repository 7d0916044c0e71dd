Partial Public Class parrot_admin_peizhi_css_index1_11

    '''<summary>
    '''pz_css_youqing_table_border控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_youqing_table_border As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_youqing_table_bgcorlor控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_youqing_table_bgcorlor As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_youqing_table_leitext控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_youqing_table_leitext As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''pz_css_youqing_table_text控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_css_youqing_table_text As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_youqing_table_ok控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_youqing_table_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''pz_youqing_table_ts控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_youqing_table_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
