Partial Public Class web_ascx_user_Account_Binding

    '''<summary>
    '''binding_user 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents binding_user As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''binding_password 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents binding_password As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''binding_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents binding_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''binding_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents binding_ts As Global.System.Web.UI.WebControls.Label
End Class
