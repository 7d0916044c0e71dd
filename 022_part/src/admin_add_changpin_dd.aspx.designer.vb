Partial Public Class qiye_admin_add_cp_dd

    '''<summary>
    '''dd_sou 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要先将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sou As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''cp_sou_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要先将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents cp_sou_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''data_dd 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要先将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents data_dd As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''dd_quantity_delete 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要先将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_quantity_delete As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''web_page 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要先将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要先将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
