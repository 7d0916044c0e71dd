' Alipay billing stand-in: no notification can be checked with the gateway here, so every payment stays unverified (unpaid).
Imports System.Collections.Generic
Imports System.Text

Public Class Notify
    Public Function Verify(ByVal inputPara As SortedDictionary(Of String, String), ByVal notify_id As String, ByVal sign As String) As Boolean
        Return False
    End Function

    Friend Shared Function Sign(ByVal para As SortedDictionary(Of String, String)) As String
        Dim text As New StringBuilder
        For Each kv In para
            If kv.Key <> "sign" AndAlso kv.Key <> "sign_type" Then text.Append(If(text.Length > 0, "&", "") & kv.Key & "=" & kv.Value)
        Next
        Dim bytes = System.Security.Cryptography.MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(text.ToString() & Config.Key))
        Return BitConverter.ToString(bytes).Replace("-", "").ToLower()
    End Function
End Class
