' Handles the payment return request: every query-string parameter is gathered into a key-sorted
' map and passed, with notify_id and sign, to Notify.Verify. A verified return sends the browser
' to the shop payment page with the order number and price. Otherwise the page writes a failure
' message.
Imports System.Collections.Generic
Imports Com.Alipay
Imports System
Imports System.Collections
Imports System.Linq
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts
Imports System.Web.UI.HtmlControls
Partial Public Class return_url
    Inherits System.Web.UI.Page


    Dim ubb As New functionubb

    ''' <summary>
    ''' Each value is taken through ubb.query_string rather than read raw, and an empty query string
    ''' yields an empty map.
    ''' </summary>
    Public Function GetRequestGet() As SortedDictionary(Of String, String)
        Dim i As Integer = 0
        Dim sArray As New SortedDictionary(Of String, String)
        Dim coll As Collections.Specialized.NameValueCollection
        coll = Request.QueryString

        Dim requestItem As String() = coll.AllKeys
        For i = 0 To requestItem.Length - 1
            sArray.Add(requestItem(i), ubb.query_string(requestItem(i)))
        Next

        Return sArray
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sArray As New SortedDictionary(Of String, String)
        sArray = GetRequestGet()

        ' An empty map means no parameters came back, so verification is skipped.
        If sArray.Count > 0 Then
            Dim myNotify As New Notify
            Dim verifyResult As Boolean = myNotify.Verify(sArray, ubb.query_string("notify_id"), ubb.query_string("sign"))
            If verifyResult Then
                Dim order_no As String = ubb.query_string("out_trade_no")
                Dim order_price As String = ubb.query_string("price")

                ' Only WAIT_SELLER_SEND_GOODS counts as paid, but any other status is written out
                ' and the redirect below still runs.
                If ubb.query_string("trade_status") = "WAIT_SELLER_SEND_GOODS" Then
                    '付款成功
                Else
                    Response.Write("trade_status=" & ubb.query_string("trade_status"))
                End If

                ' Only the non-ASCII platform name is URL-encoded, while the order number and
                ' price are appended as received.
                Response.Redirect("../Shop_Goods_Pay.aspx?Platform=" + Server.UrlEncode("支付宝担保交易") + "&dd_uid=" + order_no + "&dd_jg=" + order_price)

            Else
                Response.Write("验证失败")
            End If
        Else
            Response.Write("无返回参数")
        End If

    End Sub
End Class
