' Stand-in for the COM class msxml2.xmlhttp (no COM on Mono): CreateObject finds it by its ProgId; it fetches the page over HTTP.
<System.Runtime.InteropServices.ProgId("msxml2.xmlhttp")>
Public Class XmlHttp
    Private request As System.Net.HttpWebRequest
    Public ResponseBody As Byte()
    Public Status As Integer

    Public Sub Open(ByVal method As String, ByVal url As String, Optional ByVal async As Boolean = False)
        request = CType(System.Net.WebRequest.Create(url), System.Net.HttpWebRequest)
        request.Method = method.ToUpperInvariant()
    End Sub

    Public Sub Send(Optional ByVal body As Object = Nothing)
        Dim response As System.Net.HttpWebResponse
        Try
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
        Catch ex As System.Net.WebException When ex.Response IsNot Nothing
            response = CType(ex.Response, System.Net.HttpWebResponse)
        End Try
        Dim data As New System.IO.MemoryStream
        response.GetResponseStream().CopyTo(data)
        response.Close()
        ResponseBody = data.ToArray()
        Status = CInt(response.StatusCode)
    End Sub
End Class
