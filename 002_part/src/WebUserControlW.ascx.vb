Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls
Imports System.Web.UI

Partial Public Class web_ascx_WebUserControlW
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb()
    Public shop_tb1 As DataTable
    Public shop_tb2 As DataTable
    Public shop_tb3 As DataTable
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        '----------------[最新,推荐,热销各取5个产品]-----------------
        Dim pp As String = ""
        ' When the cp_lei query value is empty, pp stays empty and the three lists cover every
        ' category.
        If ubb.query_string("cp_lei") <> "" Then
            ' Doubling each single quote keeps the value inside its SQL literal; a product matches
            ' if either cp_flei or cp_zlei equals it.
            pp = "and (cp_flei='" + Replace(ubb.query_string("cp_lei"), "'", "''") + "' or cp_zlei='" + Replace(ubb.query_string("cp_lei"), "'", "''") + "')"
        End If
        ' Takes at most 5 listed rows flagged cp_newzt; sorting by cp_id descending first means
        ' cp_zt_px only orders rows with equal cp_id.
        shop_tb1 = ubb.tables("select top 5 cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_tjjg,cp_jg,cp_yf,cp_shop_url from wn_cp where cp_newzt='True' " + pp + " and cp_verify='上架' order by cp_id desc,cp_zt_px desc")
        ' Same filter on the cp_tj flag, but this list omits the cp_vipdz column.
        shop_tb2 = ubb.tables("select top 5 cp_id,cp_image,cp_name,cp_tj,cp_tjjg,cp_jg,cp_yf,cp_shop_url from wn_cp where cp_tj='True'" + pp + " and cp_verify='上架' order by cp_id desc,cp_zt_px desc")
        shop_tb3 = ubb.tables("select top 5 cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_tjjg,cp_jg,cp_yf,cp_shop_url from wn_cp where cp_hotzt='True' " + pp + " and cp_verify='上架' order by cp_id desc,cp_zt_px desc")
        '----------------[最新,推荐,热销各取5个产品]-----------------

    End Sub
End Class
