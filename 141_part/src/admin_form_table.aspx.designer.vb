Partial Public Class parrot_admin_form_table


    '''<summary>
    '''form_repeater 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将导致丢失更改。
    '''</remarks>
    Protected WithEvents form_repeater As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''form_quantity_delete 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将导致丢失更改。
    '''</remarks>
    Protected WithEvents form_quantity_delete As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''web_page 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将导致丢失更改。
    '''</remarks>
    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将导致丢失更改。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile 属性。
    '''</summary>
    '''<remarks>
    '''自动生成。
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
    '''自动生成。
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
