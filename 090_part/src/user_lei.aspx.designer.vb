Option Strict On
Option Explicit On


Partial Public Class parrot_admin_user_lei

    '''<summary>
    '''user_lei_name control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei_name As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_lei_jiage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei_jiage As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_lei_grade control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei_grade As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_lei_grade_true control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei_grade_true As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''user_lei_image control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei_image As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''user_lei_ok control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''user_lei_ts control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''user_lei control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents user_lei As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
