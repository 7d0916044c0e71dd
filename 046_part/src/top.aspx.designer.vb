Option Strict On
Option Explicit On

Partial Class parrot_tou
    
    '''<summary>
    '''Label1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生。
    '''修改為資料行宣告。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''form1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生。
    '''修改為資料行宣告。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
