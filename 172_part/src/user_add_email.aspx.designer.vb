Option Strict On
Option Explicit On

Partial Public Class user_user_add_email

    '''<summary>
    '''add_email_my_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_email_my_name As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_email_your_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_email_your_name As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_email_bt 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_email_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_email_nr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_email_nr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_email_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_email_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''add_email_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''若要进行修改，请将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_email_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Profile 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
