Imports Com.Alipay

Partial Public Class notify_url
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Handles Alipay payment notifications. Page_Load copies every POST field into a key-sorted
    ''' dictionary through GetRequestPost and asks Notify.Verify to check it against notify_id and
    ''' sign. Only after that check passes does it map trade_status onto the order's dd_zhifu code
    ''' in wn_cp_dd, using the shared ubb helper. A finished trade also credits the buyer with
    ''' points. Each verified notification is answered with "success", whatever its status.
    ''' </summary>
    Dim ubb As New functionubb

    Dim sql_commandtext As String

    Public Function GetRequestPost() As SortedDictionary(Of String, String)
        Dim i As Integer = 0

        ' Keys stay in sorted order, so Verify receives the parameters sorted by name.
        Dim sArray As New SortedDictionary(Of String, String)
        Dim coll As System.Collections.Specialized.NameValueCollection
        ' Load Form variables into NameValueCollection variable.
        coll = Request.Form

        ' Get names of all forms into a string array.
        Dim requestItem As String() = coll.AllKeys

        For i = 0 To requestItem.Length - 1
            sArray.Add(requestItem(i), Request.Form(requestItem(i)))
        Next
        Return sArray
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '=== ==
        ' 接收从支付宝发来的POST消息，并对POST消息进行处理
        '=== ==

        '将传递过来的数据集合到SortedDictionary数据字典类型中
        Dim sPara As SortedDictionary(Of String, String) = GetRequestPost()

        ' An empty POST skips verification and gets a plain message instead of "success" or
        ' "fail".
        If (sPara.Count > 0) Then
            Dim aliNotify As New Notify()
            ' No database change happens unless this returns True.
            Dim verifyResult As Boolean = aliNotify.Verify(sPara, Request.Form("notify_id"), Request.Form("sign"))

            If verifyResult Then '验证结果

                '——请根据您的业务逻辑来编写程序（以下代码仅作参考）——
                Dim trade_no As String = Replace(Request.Form("trade_no"), "'", "''") '支付宝交易号
                Dim out_trade_no As String = Replace(Request.Form("out_trade_no"), "'", "''") '获取订单号
                Dim price As String = ubb.query_string("price") '获取总金额

                If Request.Form("trade_status") = "WAIT_BUYER_PAY" Then    '如果当前订单还没付款

                    ' Codes written per trade_status are 1 awaiting payment, 3 awaiting shipment,
                    ' 4 awaiting receipt, 5 finished and 6 closed.
                    ubb.sql_execute("update wn_cp_dd set dd_Platform_uid='" & trade_no & "',dd_fkfs='支付宝',dd_zhifu='1' where dd_uid='" + out_trade_no + "'")

                    Response.Write("success") '请不要修改或删除

                ElseIf Request.Form("trade_status") = "WAIT_SELLER_SEND_GOODS" Then    '如果当前订单还没发货

                    ubb.sql_execute("update wn_cp_dd set dd_Platform_uid='" & trade_no & "',dd_fkfs='支付宝',dd_zhifu='3' where dd_uid='" + out_trade_no + "'")

                    Response.Write("success") '请不要修改或删除

                ElseIf Request.Form("trade_status") = "WAIT_BUYER_CONFIRM_GOODS" Then    '如果当前订单还在等候收货的状态

                    ubb.sql_execute("update wn_cp_dd set dd_Platform_uid='" & trade_no & "',dd_fkfs='支付宝',dd_zhifu='4' where dd_uid='" + out_trade_no + "'")

                    Response.Write("success") '请不要修改或删除

                ElseIf Request.Form("trade_status") = "TRADE_FINISHED" Then    '如果当前订单已经交易成功结束
                    Dim dt As DataTable = ubb.tables("select top 1 dd_cp_hj,dd_cp_yf,dd_zhifu from wn_cp_dd where dd_uid='" & out_trade_no & "'")
                    ' Skipping orders already at code 5 means a repeated TRADE_FINISHED notice
                    ' credits no further points. Rows(0) requires the order row to exist.
                    If Convert.ToString(dt.Rows(0).Item("dd_zhifu")) <> "5" Then
                    ' Points are the order total minus freight, times the pz_shop_jf factor,
                    ' converted to Integer. For example, a total of 120, freight of 20 and a
                    ' factor of 2 give 200 points.
                    Dim xfjf As Integer = (dt.Rows(0).Item("dd_cp_hj") - dt.Rows(0).Item("dd_cp_yf")) * ubb.xml_tables("web_config.xml", "pz_shop_jf")

                    sql_commandtext = "update wn_cp_dd set dd_Platform_uid='" & trade_no & "',dd_fkfs='支付宝',dd_zhifu='5' where dd_uid='" + out_trade_no + "'"
                    Dim dd_xm As String = Replace(Convert.ToString(ubb.tables("select top 1 dd_xm from wn_cp_dd where dd_uid='" & out_trade_no & "'").Rows(0).Item("dd_xm")), "'", "''")
                    ' The order update and the points credit are joined with ▓ and passed to
                    ' sql_execute as one string. dd_xm supplies the user_uid that receives the
                    ' points.
                    sql_commandtext += "▓update wn_user set user_jifen=user_jifen+" & xfjf & " where user_uid='" & dd_xm & "'"
                    ubb.sql_execute(sql_commandtext)
                    End If

                    Response.Write("success") '请不要修改或删除

                ElseIf Request.Form("trade_status") = "TRADE_CLOSED" Then    '如果当前订单已经交易失败

                    ubb.sql_execute("update wn_cp_dd set dd_Platform_uid='" & trade_no & "',dd_fkfs='支付宝',dd_zhifu='6' where dd_uid='" + out_trade_no + "'")

                    Response.Write("success") '请不要修改或删除

                Else
                    ' Any other status is still acknowledged but changes nothing.
                    Response.Write("success") '请不要修改或删除
                End If
                '——请根据您的业务逻辑来编写程序（以上代码仅作参考）——

            Else
                '验证失败
                Response.Write("fail")
            End If
        Else
            Response.Write("无通知参数")
        End If

    End Sub
End Class
