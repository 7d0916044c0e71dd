' Lets a logged-in member start a top-up payment. Page_Load ends the response for anyone not
' logged in, so the click handler only runs for logged-in sessions. When ImageButton1 is clicked,
' the handler checks a switch from the XML settings file and a non-empty value in the first wn_pz
' row. If both pass, it builds a sorted set of request parameters from the session, the amount box
' and the posted pay_bank choice. Com.Alipay.Service turns that set into HTML, and this HTML
' replaces the page's own output.
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.Mail
Imports System.Web.Security
Imports System.Web.Caching
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO.Stream
Imports Library

Partial Class user_user_redBchongzhi
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected show_url As String = ""
    Protected mainname As String = ""

    Dim ubb As New functionubb

    Protected Sub ImageButton1_Click(sender As Object, e As ImageClickEventArgs) Handles ImageButton1.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_userredb") = "True" Then

            '查数据库表中有数据
            If ubb.tables("select pz_tb_name from wn_pz").rows(0).item("pz_tb_name") <> "" Then

                ' The order number has the form yyyyMMddHHmmss-<user_id>, so the same user
                ' clicking twice within one second gets the same value.
                Dim out_trade_no As String = System.DateTime.Now.ToString("yyyyMMddHHmmss") & "-" & Session("user_id") '时间
                Dim subject As String = "红币充值" '主题
                Dim body As String = "会员：" & Server.UrlDecode(Session("user_name")) & " 充值红币 " & TxtTotal_fee.Text.Trim() & " 元" '内容
                ' The amount is passed on trimmed, exactly as typed, and is not parsed here.
                Dim total_fee As String = TxtTotal_fee.Text.Trim() '价格
                Dim paymethod As String = ""
                Dim defaultbank As String = ""
                Dim bank As String = Request.Form.Item("pay_bank")
                ' Only the literal directPay leaves defaultbank empty. Any other posted value,
                ' including Nothing when pay_bank is absent, becomes defaultbank with the bankPay
                ' method.
                If bank = "directPay" Then
                    paymethod = "directPay"
                Else
                    paymethod = "bankPay"
                    defaultbank = bank
                End If

                Dim strAntiPhishingKey As String = ""
                Dim strExterInvokeIp As String = ""

                ' The scheme is always http, whatever scheme the request actually used, followed
                ' by the request's Host header.
                Dim strShowUrl As String = "http://" + System.Web.HttpContext.Current.Request.ServerVariables("HTTP_HOST").ToString()

                Dim strExternParam As String = ""
                Dim strBuyerEmail As String = ""
                Dim strRoyaltyType As String = ""
                Dim strRoyaltyParameters As String = ""

                '把请求参数打包成字典
                Dim us As New SortedDictionary(Of String, String)

                ' The SortedDictionary keeps its keys sorted. Add throws on a duplicate key, and
                ' empty values are still added.
                us.Add("payment_type", "1") '类型
                us.Add("show_url", strShowUrl) '域名
                us.Add("out_trade_no", out_trade_no) '用户id及时间
                us.Add("subject", subject) '名称
                us.Add("body", body) '内容
                us.Add("total_fee", total_fee) '价格
                us.Add("paymethod", paymethod)
                us.Add("defaultbank", defaultbank) '银行名称
                us.Add("anti_phishing_key", strAntiPhishingKey)
                us.Add("exter_invoke_ip", strExterInvokeIp)
                us.Add("extra_common_param", strExternParam)

                us.Add("buyer_email", strBuyerEmail)
                us.Add("royalty_type", strRoyaltyType)
                us.Add("royalty_parameters", strRoyaltyParameters)

                Dim related As New Com.Alipay.Service
                Dim html_text As String = related.Create_direct_pay_by_user(us)
                ' Hiding the page suppresses its own markup, so the response carries only the
                ' returned HTML.
                Page.Visible = False
                Response.Write(html_text)
            End If
        End If
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.End stops the request here, before postback events run.
        If ubb.user_login_boolean = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
    End Sub

End Class
