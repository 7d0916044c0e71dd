Partial Public Class qiye_user_user_dindantext

    '''<summary>
    '''goods_ts 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents goods_ts As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_cp_jg2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_jg2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_sl2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sl2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_cp_yf2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_yf2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_cp_hj2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_hj2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_uid 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_uid As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_cp_id 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_id As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_img 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_img As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''dd_name 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_name As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_hh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_hh As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_sl 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sl As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_cp_jg 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_jg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_cp_yf 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_yf As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_cp_hj 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_cp_hj As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dd_xm 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_xm As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_sgname 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_sgname As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_dh 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_dh As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_qq 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_qq As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_yp 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_yp As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_email 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_email As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_dz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_dz As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''dd_nr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dd_nr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''use_goods_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents use_goods_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''repeater_user_goods 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents repeater_user_goods As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''add_dd_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_dd_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''add_qr_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_qr_ok As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前，请将声明语句从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
