Option Strict On
Option Explicit On

Partial Public Class web_ascx_WebUserControl_UserRegister
    
    '''<summary>
    '''user_uid 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_uid As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_mima 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_mima As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_mima2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_mima2 As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_mimats 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_mimats As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_mimada 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_mimada As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_mial 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_mial As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_name As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_qq 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_qq As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_dh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_dh As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_yz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_yz As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_dz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_dz As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_recommend_uid 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_recommend_uid As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''user_captcha 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents user_captcha As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''add_user_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_user_ok As Global.System.Web.UI.WebControls.ImageButton
    
    '''<summary>
    '''add_user_no 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_user_no As Global.System.Web.UI.WebControls.ImageButton
End Class
