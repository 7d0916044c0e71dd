Option Strict On
Option Explicit On


Partial Public Class qiye_admin_admin_lytext

    '''<summary>
    '''ly_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_name As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_dh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_dh As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_qq 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_qq As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_lei As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_mail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_mail As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_dz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_dz As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_sj 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_sj As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_bt 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_bt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_nr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_nr As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ly_reply 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ly_reply As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''message_reply_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents message_reply_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
