' Handles the browser's return from an Alipay payment. Page_Load collects every query-string
' parameter through GetRequestGet into a key-sorted dictionary. It passes that dictionary, with
' the notify_id and sign values, to Notify.Verify, and copies the trade fields into the page
' labels only when the check passes. Every value is read through the ubb helper's query_string, so
' verified and displayed values come from the same reader.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.SessionState
Imports System.Web
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports Com.Alipay


Public Class user_return_url
    Inherits Page
    Implements IRequiresSessionState

    ''' <summary>
    ''' Shared by Page_Load and GetRequestGet for all query-string reads.
    ''' </summary>
    Private ubb As New functionubb '加载UBB类
    Protected WithEvents lbVerify As System.Web.UI.WebControls.Label
    Protected WithEvents lbBuyer_email As System.Web.UI.WebControls.Label
    Protected WithEvents lbBody As System.Web.UI.WebControls.Label
    Protected WithEvents lbSubject As System.Web.UI.WebControls.Label
    Protected WithEvents lbTrade_status As System.Web.UI.WebControls.Label
    Protected WithEvents lbTotal_fee As System.Web.UI.WebControls.Label
    Protected WithEvents lbOut_trade_no As System.Web.UI.WebControls.Label
    Protected WithEvents lbTrade_no As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Overloads ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Overloads ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property


    Protected WithEvents Head1 As System.Web.UI.HtmlControls.HtmlHead

    Protected Sub Page_Load(ByVal sender As Object,
            ByVal e As System.EventArgs) Handles Me.Load

        Dim sPara As SortedDictionary(Of String, String)
        sPara = GetRequestGet()

        ' A request with no query string skips verification and only shows the no-parameters
        ' message.
        If sPara.Count > 0 Then '判断是否有带返回参数
            Dim aliNotify As Notify = New Notify()
            ' Verification gets the whole sorted parameter set, which still includes notify_id and
            ' sign, plus those two values separately.
            Dim verifyResult As Boolean = aliNotify.Verify(sPara, ubb.query_string("notify_id"), ubb.query_string("sign"))

            If verifyResult = True Then '验证成功
                '支付宝交易号

                Dim trade_no As String = ubb.query_string("trade_no")

                '商户订单号

                Dim out_trade_no As String = ubb.query_string("out_trade_no")

                '订单价格

                Dim total_fee As String = ubb.query_string("total_fee")

                '订单名称
                Dim order_name As String = ubb.query_string("subject")

                '商品描述

                Dim body As String = ubb.query_string("body")

                '支付者的Email

                Dim buyer_email As String = ubb.query_string("buyer_email")

                '交易状态
                Dim trade_status As String = ubb.query_string("trade_status")


                ' Both finished and success count as a completed payment; this branch does nothing
                ' yet, so either status goes straight on to the label updates below.
                If ubb.query_string("trade_status") = "TRADE_FINISHED" OrElse ubb.query_string("trade_status") = "TRADE_SUCCESS" Then
                    '付款完成后，支付宝系统发送该交易状态通知
                    '请在这里加入商户的业务逻辑程序代

                    '——请根据您的业务逻辑来编写程序（以上代码仅作参考）——
                Else
                    ' Any other status is written into the response ahead of the page output, but
                    ' the labels are still filled because verification passed.
                    Response.Write("trade_status=" + ubb.query_string("trade_status"))
                    '——请根据您的业务逻辑来编写程序（以上代码仅作参考）——
                End If
                lbTrade_no.Text = trade_no
                lbOut_trade_no.Text = out_trade_no
                lbTotal_fee.Text = total_fee
                lbSubject.Text = order_name
                lbBody.Text = body
                lbBuyer_email.Text = buyer_email
                lbTrade_status.Text = trade_status
                lbVerify.Text = "验证成功"
            Else
                lbVerify.Text = "验证失败"
            End If
        Else
            lbVerify.Text = "无返回参数"
        End If


    End Sub

    '获取Get过来通知消息，并以“参数名=参数值”的形式组成数组

    Public Function GetRequestGet() As SortedDictionary(Of String, String)
        Dim i As Int32 = 0
        Dim coll As NameValueCollection
        ' SortedDictionary keeps keys in ascending order, so Notify.Verify receives the parameters
        ' sorted whatever their order in the URL.
        Dim sArray As New SortedDictionary(Of String, String)

        '获取Get参数
        coll = Request.QueryString

        ' AllKeys lists each distinct key once, so Add never meets a repeated key here.
        Dim requestItem As String() = coll.AllKeys
        For i = 0 To requestItem.Length - 1
            sArray.Add(requestItem(i), ubb.query_string(requestItem(i)))
        Next

        Return sArray
    End Function

End Class
