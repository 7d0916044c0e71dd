' Alipay server notify for a red-coin top-up (user_redBchongzhi.aspx sends it): credits the member's red coins once per trade; the billing stand-in never verifies.
Imports System.Data.SqlClient

Public Class user_notify_url
    Inherits System.Web.UI.Page
    Dim ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sPara As New SortedDictionary(Of String, String)
        For Each k As String In Request.Form.AllKeys
            sPara.Add(k, Request.Form(k))
        Next
        If sPara.Count = 0 Then
            Response.Write("无通知参数")
        ElseIf New Com.Alipay.Notify().Verify(sPara, Request.Form("notify_id"), Request.Form("sign")) Then
            If Request.Form("trade_status") = "TRADE_SUCCESS" OrElse Request.Form("trade_status") = "TRADE_FINISHED" Then credit(Request.Form("out_trade_no"), Request.Form("total_fee"))
            Response.Write("success")
        Else
            Response.Write("fail")
        End If
    End Sub

    ' out_trade_no is yyyyMMddHHmmss-<user_id>; the log row (wn_user_redblog) keeps a repeated notice from crediting twice.
    Private Sub credit(ByVal out_trade_no As String, ByVal total_fee As String)
        Dim uid As Integer, fee As Double
        If Not Integer.TryParse(out_trade_no.Substring(out_trade_no.IndexOf("-") + 1), uid) OrElse Not Double.TryParse(total_fee, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, fee) Then Exit Sub
        Using conn As SqlConnection = ubb.system_conn()
            conn.Open()
            Dim cmd As New SqlCommand("select count(*) from wn_user_redblog where log_explain=@t", conn)
            cmd.Parameters.AddWithValue("@t", "红币充值 " & out_trade_no)
            If CInt(cmd.ExecuteScalar()) > 0 Then Exit Sub
            cmd.CommandText = "update wn_user set user_redB=user_redB+@f where user_id=@u;insert into wn_user_redblog(log_user_id,log_explain)values(@u,@t)"
            cmd.Parameters.AddWithValue("@f", fee)
            cmd.Parameters.AddWithValue("@u", uid)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
