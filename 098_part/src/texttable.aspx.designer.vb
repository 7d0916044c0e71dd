Option Strict On
Option Explicit On


Partial Public Class parrot_admin_bbs_texttable
    
    '''<summary>
    '''bbs_Repeater 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents bbs_Repeater As Global.System.Web.UI.WebControls.Repeater
    
    '''<summary>
    '''bbs_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents bbs_lei As Global.System.Web.UI.WebControls.DropDownList
    
    '''<summary>
    '''bbs_quantity_essence 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents bbs_quantity_essence As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''bbs_quantity_qxessence 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents bbs_quantity_qxessence As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''bbs_quantity_top 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents bbs_quantity_top As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''bbs_quantity_qxtop 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents bbs_quantity_qxtop As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''bbs_quantity_delete 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents bbs_quantity_delete As Global.System.Web.UI.WebControls.Button
    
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
