' Payment result page (订单支付, template web_html/Shop_Goods_Pay.html): Platform_zhifubao/return_url.aspx sends the buyer here; the template shows dd_uid, dd_jg and Platform.
Public Class Shop_Goods_Pay
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.control_ascx()
    End Sub
End Class
