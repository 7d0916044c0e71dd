' On load, fills five public DataTables with up to ten listed products each, one per flag column
' (new, recommended, cp_zt, good, hot), and reads web_css.xml into a DataSet; all results stay in
' public fields.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System
Partial Public Class web_ascx_WebUserControlH
    Inherits System.Web.UI.UserControl

    Public ubb As New functionubb
    Public shop_tb1, shop_tb2, shop_tb3, shop_tb4, shop_tb5 As DataTable
    Public xml_tables As New Data.DataSet
    ''' <summary>
    ''' Runs at construction, before Page_Load; it depends on ubb already existing, which holds
    ''' because fields initialize in declaration order.
    ''' </summary>
    Public parrot_shop_dd As String = ubb.xml_tables("red_parrot.xml", "parrot_shop_dd")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Path is ubb.url prefixed to the relative file name.
        xml_tables.ReadXml(HttpContext.Current.Server.MapPath(ubb.url & "web_xml/web_css.xml"))


        ' Ordering by cp_id descending takes the ten highest ids; cp_zt_px only breaks ties
        ' between equal cp_id values.
        shop_tb1 = ubb.tables("select top 10 cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_jg,cp_tjjg,cp_shop_url from wn_cp where cp_newzt='True' and cp_verify='上架' order by cp_id desc,cp_zt_px desc")
        shop_tb2 = ubb.tables("select top 10 cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_jg,cp_tjjg,cp_shop_url from wn_cp where cp_tj='True' and cp_verify='上架' order by cp_id desc,cp_zt_px desc")
        shop_tb3 = ubb.tables("select top 10 cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_jg,cp_tjjg,cp_shop_url from wn_cp where cp_zt='True' and cp_verify='上架' order by cp_id desc,cp_zt_px desc")

        shop_tb4 = ubb.tables("select top 10 cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_jg,cp_tjjg,cp_shop_url from wn_cp where cp_goodzt='True' and cp_verify='上架' order by cp_id desc,cp_zt_px desc")
        ' Each query differs only in its flag column.
        shop_tb5 = ubb.tables("select top 10 cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_jg,cp_tjjg,cp_shop_url from wn_cp where cp_hotzt='True' and cp_verify='上架' order by cp_id desc,cp_zt_px desc")

    End Sub

End Class
