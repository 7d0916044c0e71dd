Partial Public Class parrot_admin_news_gather_replace

    '''<summary>
    '''pz_gatherreplace 控件。
    '''</summary>
    '''<remarks>
    '''自动生成字段。
    '''若要进行修改，将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents pz_gatherreplace As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''gather_replace_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成字段。
    '''若要进行修改，将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents gather_replace_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''gather_replace_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成字段。
    '''若要进行修改，将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents gather_replace_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成字段。
    '''若要进行修改，将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
