Option Strict On
Option Explicit On

Partial Public Class Shop_Goods

    Inherits System.Web.UI.Page

    '''<summary>
    '''Navigation1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它之前，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Navigation1 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''Search3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它之前，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Search3 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''UserControlY5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它之前，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents UserControlY5 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它之前，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile 属性。
    '''</summary>
    '''<remarks>
    '''自动生成的属性。
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    '''<remarks>
    '''自动生成的属性。
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
