' Alipay billing stand-in (no gateway can be reached here): builds the signed request form from the page's parameters; shipment confirmation always answers failed.
Imports System.Collections.Generic
Imports System.Text
Imports System.Xml

Public Class Service
    Private Const Gateway As String = "https://mapi.alipay.com/gateway.do?_input_charset="

    Public Function Create_direct_pay_by_user(ByVal sParaTemp As SortedDictionary(Of String, String)) As String
        Return BuildForm("create_direct_pay_by_user", sParaTemp)
    End Function

    Public Function Create_partner_trade_by_buyer(ByVal sParaTemp As SortedDictionary(Of String, String)) As String
        Return BuildForm("create_partner_trade_by_buyer", sParaTemp)
    End Function

    Public Function Send_goods_confirm_by_platform(ByVal sParaTemp As SortedDictionary(Of String, String)) As XmlDocument
        Dim doc As New XmlDocument
        doc.LoadXml("<alipay><is_success>F</is_success><error>ILLEGAL_SERVICE</error></alipay>")
        Return doc
    End Function

    Private Function BuildForm(ByVal service As String, ByVal sParaTemp As SortedDictionary(Of String, String)) As String
        Dim cfg As New Config
        Dim p As New SortedDictionary(Of String, String)(sParaTemp)
        p("service") = service
        p("partner") = Config.Partner
        p("seller_email") = Config.Seller_email
        p("_input_charset") = Config.Input_charset
        p("return_url") = cfg.Return_url()
        p("notify_url") = cfg.Notify_url()
        Dim signed As New SortedDictionary(Of String, String)
        For Each kv In p
            If kv.Value <> "" Then signed.Add(kv.Key, kv.Value)
        Next
        signed("sign") = Notify.Sign(signed)
        signed("sign_type") = Config.Sign_type
        Dim html As New StringBuilder
        html.Append("<form id=""alipaysubmit"" name=""alipaysubmit"" action=""" & Gateway & Config.Input_charset & """ method=""get"">")
        For Each kv In signed
            html.Append("<input type=""hidden"" name=""" & kv.Key & """ value=""" & System.Web.HttpUtility.HtmlAttributeEncode(kv.Value) & """/>")
        Next
        html.Append("<input type=""submit"" value=""确认"" style=""display:none;""></form><script>document.forms['alipaysubmit'].submit();</script>")
        Return html.ToString()
    End Function
End Class
