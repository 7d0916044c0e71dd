Option Strict On
Option Explicit On


Partial Public Class web_ascx_WebUserControlL

    '''<summary>
    '''ly_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ly_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_name As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ly_dh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_dh As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ly_qq 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_qq As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ly_mail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_mail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ly_dz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_dz As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ly_bt 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ly_nr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_nr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_ly_captcha 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_ly_captcha As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''web_liuyan_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents web_liuyan_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''liuyants 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents liuyants As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''message_table 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents message_table As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''web_page 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label
End Class
