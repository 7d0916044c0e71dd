Option Strict On
Option Explicit On


Partial Public Class qiye_admin_admin_ddtext

    '''<summary>
    '''goods_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents goods_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_sl2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sl2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_jg2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_jg2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_sj2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sj2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_yf2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_yf2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_hj2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_hj2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_name As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_cp_image 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_image As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''dd_hh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_hh As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_sl 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sl As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_jg 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_jg As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_yf 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_yf As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_hj 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_hj As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_sj 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sj As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_fkfs 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_fkfs As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_xm 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_xm As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_sgname 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sgname As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_dh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_dh As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_qq 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_qq As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_email 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_email As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_yp 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_yp As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_admin_zhifu 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_admin_zhifu As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''dd_dz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_dz As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_nr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_nr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段定义从设计器文件移到代码隐藏文件。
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
