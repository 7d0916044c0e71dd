Option Strict On
Option Explicit On


Partial Public Class user_user_up_name

    '''<summary>
    '''user_uid 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_uid As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_name As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_sec 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_sec As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''user_dh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_dh As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_QQ 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_QQ As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_mial 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_mial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_img 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_img As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''user_yz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_yz As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_dz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_dz As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_qm 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_qm As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''up_zl_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_zl_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''up_zl_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents up_zl_ts As Global.System.Web.UI.WebControls.Label
End Class
