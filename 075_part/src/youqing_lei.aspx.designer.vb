Option Strict On
Option Explicit On


Partial Public Class parrot_admin_youqing_lei

    '''<summary>
    '''yq_lei_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents yq_lei_name As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''yq_lei_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents yq_lei_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''yq_lei_up 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents yq_lei_up As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''yq_lei_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents yq_lei_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''yq_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents yq_lei As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
