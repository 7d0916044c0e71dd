' Random-products box (web_aspx/web_shop_randomtable.aspx, iframe of the template tag [!--ShopRandom--]): six random products on the shelf, framed by web_css.xml css_shop_randomtable_*.
Public Class web_aspx_web_shop_randomtable
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public shop_tb As DataTable
    Public bgimages As String = ubb.xml_tables("web_css.xml", "css_shop_randomtable_bgimages")
    Public border As String = ubb.xml_tables("web_css.xml", "css_shop_randomtable_border")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        shop_tb = ubb.tables("select top 6 cp_id,cp_name,cp_image,cp_jg,cp_tj,cp_tjjg,cp_vipdz,cp_shop_url from wn_cp where cp_verify='上架' order by NEWID()")
    End Sub
End Class
