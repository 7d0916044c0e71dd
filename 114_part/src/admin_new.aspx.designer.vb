Partial Public Class qiye_admin_admin_new

    '''<summary>
    '''new_sou_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_sou_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''new_sou_bt 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_sou_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''data_new_data 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents data_new_data As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''new_quantity_top 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_top As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_qxtop 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_qxtop As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_ghostON 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_ghostON As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_ghost 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_ghost As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_pl_False 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_pl_False As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_pl_True 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_pl_True As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_verify 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_verify As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_notverify 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_notverify As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_delete 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_delete As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_quantity_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''new_quantity_up 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_up As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''new_paihang_strings 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_paihang_strings As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''new_paihang_string 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_paihang_string As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''new_quantity_paihang 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents new_quantity_paihang As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''delete_newstimeA 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents delete_newstimeA As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''delete_newstimeB 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents delete_newstimeB As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''delete_newbutton 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents delete_newbutton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''web_page 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
