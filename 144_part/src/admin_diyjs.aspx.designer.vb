Option Strict On
Option Explicit On


Partial Public Class parrot_admin_diyjs

    '''<summary>
    '''Js_name control.
    '''</summary>
    Protected WithEvents Js_name As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Js_code control.
    '''</summary>
    Protected WithEvents Js_code As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''diy_Js_ok control.
    '''</summary>
    Protected WithEvents diy_Js_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''update_Js_ok control.
    '''</summary>
    Protected WithEvents update_Js_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''diy_Js_ts control.
    '''</summary>
    Protected WithEvents diy_Js_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''diyJs_data control.
    '''</summary>
    Protected WithEvents diyJs_data As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''Js_quantity_delete control.
    '''</summary>
    Protected WithEvents Js_quantity_delete As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''FileUpload_url control.
    '''</summary>
    Protected WithEvents FileUpload_url As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''fileupload_ok control.
    '''</summary>
    Protected WithEvents fileupload_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
