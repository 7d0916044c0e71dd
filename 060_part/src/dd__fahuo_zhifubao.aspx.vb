' Confirms shipment of an Alipay trade from an admin form. The click handler takes the trade
' number from the queren_id query value and the logistics name and invoice number from text boxes,
' then sends them with transport type EXPRESS through Service. It reads is_success from the
' returned XML, and either outcome writes an alert script that reloads the page for the same
' trade.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Text
Imports Com.Alipay

Partial Public Class parrot_admin_dd__fahuo_zhifubao
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim out_trade_no As String = ubb.query_string("queren_id")
        Dim logistcs_name As String = Logistics_name.Text.Trim()
        Dim Invoice_nol As String = Invoice_no.Text.Trim()
        Dim Transport_type As String = "EXPRESS"
        ' SortedDictionary yields keys in sorted order: invoice_no, logistics_name, trade_no,
        ' transport_type.
        Dim sParaTemp As New SortedDictionary(Of String, String)
        sParaTemp.Add("trade_no", out_trade_no)
        sParaTemp.Add("logistics_name", logistcs_name)
        sParaTemp.Add("invoice_no", Invoice_nol)
        sParaTemp.Add("transport_type", Transport_type)
        Dim Serviceklass As Service = New Service()
        Dim xmlDoc As XmlDocument = Serviceklass.Send_goods_confirm_by_platform(sParaTemp)
        Dim strXmlPath As New StringBuilder
        ' Only the exact text "T" counts as success. If the node is absent, SelectSingleNode
        ' returns Nothing and InnerText throws.
        Dim strIs_success As String = xmlDoc.SelectSingleNode("/alipay/is_success").InnerText
        Dim jsTradeNo As String = System.Web.HttpUtility.JavaScriptStringEncode(out_trade_no)
        ' The trade number is URL-encoded for the query string, then JavaScript-encoded so it
        ' stays inside the single-quoted script literal.
        Dim jsTradeNoUrl As String = System.Web.HttpUtility.JavaScriptStringEncode(System.Web.HttpUtility.UrlEncode(out_trade_no))
        If strIs_success <> "T" Then
            Response.Write("<script>alert('对不起!确认发货失败!支付宝交易号:" & jsTradeNo & ",详情请登陆支付宝查询');document.location.href='admin_dd_ fahuo_zhifubao.aspx?queren_id=" & jsTradeNoUrl & "';</script>")
            ' Response.End stops the page here, so nothing is written after the script.
            Response.End()
        Else
            Response.Write("<script>alert('恭喜你!确认发货成功!支付宝交易号:" & jsTradeNo & "');document.location.href='admin_dd_ fahuo_zhifubao.aspx?queren_id=" & jsTradeNoUrl & "';</script>")
            Response.End()
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
    End Sub

End Class
