' Shows one product's detail page. On load it reads the product row for the cp_id query value and
' fills the public string fields from it. If the row's cp_shop_url is anything other than "False",
' the visitor is redirected to that URL instead. Any other error sends the visitor to
' Server_Error.aspx.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Data
Imports System.Text.RegularExpressions

Partial Public Class Shop_Text
    Inherits System.Web.UI.Page

    Public ubb As New functionubb
    Public Slogan As String
    Public Keywords As String
    Public Description As String
    Public ShopPrice As String
    Public ShopFreight As String
    Public ShopnNumber As String
    Public ShopText As String
    Public ShopImage As String
    Public Shop_Goods As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim shop_table As DataTable
            Dim cpid As Integer
            ' A missing or non-numeric cp_id leaves cpid at 0. Because it is an Integer, only a
            ' number reaches the SQL text.
            Integer.TryParse(ubb.query_string("cp_id"), cpid)
            shop_table = ubb.tables("select cp_name,cp_jg,cp_yf,cp_hh,cp_nr,cp_image,cp_shop_url,cp_name,cp_keywords,cp_description from wn_cp where cp_id=" & cpid)

            ' Rows(0) throws when no product matches, and the general catch turns that into the
            ' error redirect.
            Dim cpurl As String = shop_table.Rows(0)("cp_shop_url")
            If cpurl = "False" Then
                Slogan = shop_table.Rows(0)("cp_name")
                ShopPrice = shop_table.Rows(0)("cp_jg")
                ' A freight of zero or less shows the seller-pays text instead of an amount.
                If shop_table.Rows(0)("cp_yf") > 0 Then
                    ShopFreight = shop_table.Rows(0)("cp_yf")
                Else
                    ShopFreight = "卖家承担运费"
                End If
                ShopnNumber = shop_table.Rows(0)("cp_hh")
                ShopText = shop_table.Rows(0)("cp_nr")
                ' Swaps content placeholders for the image tag and path. This must run before the
                ' next step so the inserted img tags also get the resize handler.
                ShopText = Regex.Replace(ShopText, "(\[\!--商品图片--\!\])", "<IMG src=""file_newsimages/" & shop_table.Rows(0)("cp_image") & """>", RegexOptions.IgnoreCase)
                ShopText = Regex.Replace(ShopText, "(\[\!--图片路径--\!\])", "file_newsimages/" & shop_table.Rows(0)("cp_image"), RegexOptions.IgnoreCase)
                ShopText = Regex.Replace(ShopText, "<img", "<img onload=""javascript:resizeimg(this,650,650)""", RegexOptions.IgnoreCase)
                ShopImage = "file_shopimages/" & shop_table.Rows(0)("cp_image")
                Shop_Goods = "Shop_Goods.aspx?cp_id=" + cpid.ToString()

                ' An empty product keyword or description falls back to the site-wide value from
                ' web_config.xml.
                If shop_table.Rows(0)("cp_keywords") = "" Then
                    Keywords = ubb.xml_tables("web_config.xml", "pz_Keywords")
                Else
                    Keywords = shop_table.Rows(0)("cp_keywords")
                End If
                If shop_table.Rows(0)("cp_description") = "" Then
                    Description = ubb.xml_tables("web_config.xml", "pz_Description")
                Else
                    Description = shop_table.Rows(0)("cp_description")
                End If
            Else
                Response.Redirect(cpurl)
            End If
            ubb.control_ascx()
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Response.Redirect(ubb.url() & "Server_Error.aspx")
        End Try
    End Sub

End Class
