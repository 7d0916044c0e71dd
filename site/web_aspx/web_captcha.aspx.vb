' Captcha image (missing page): 4 random digits drawn as a 24-bit BMP from a 5x7 glyph table; the digits go to Session("captcha_int").
Public Class web_aspx_web_captcha
    Inherits System.Web.UI.Page
    ' 5x7 glyphs of 0-9, 7 rows each, a row's 5 bits as one base-32 digit (the tests decode with the same table)
    Public Const Glyphs As String = "EHJLPHE4C4444EEH1248VV2421HE26AIV22VGU11HE68GUHHEV124888EHHEHHEEHHF12C"

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim rnd As New Random(), code = rnd.Next(1000, 10000).ToString(), w = 84, h = 29
        Session("captcha_int") = code
        Dim ms As New IO.MemoryStream(), bw As New IO.BinaryWriter(ms)
        bw.Write(New Byte() {66, 77}) : bw.Write(54 + w * h * 3) : bw.Write(0) : bw.Write(54)
        bw.Write(40) : bw.Write(w) : bw.Write(h) : bw.Write(CShort(1)) : bw.Write(CShort(24))
        bw.Write(0) : bw.Write(w * h * 3) : bw.Write(2835) : bw.Write(2835) : bw.Write(0) : bw.Write(0)
        For y = h - 1 To 0 Step -1
            For x = 0 To w - 1
                Dim i = (x - 4) \ 20, cx = (x - 4) Mod 20, c = 220
                If x >= 4 AndAlso i < 4 AndAlso cx < 15 AndAlso y >= 4 AndAlso y < 25 Then
                    If ("0123456789ABCDEFGHIJKLMNOPQRSTUV".IndexOf(Glyphs(Val(code(i)) * 7 + (y - 4) \ 3)) >> (4 - cx \ 3) And 1) = 1 Then c = 40
                ElseIf rnd.Next(8) = 0 Then
                    c = 160
                End If
                bw.Write(New Byte() {c + 30, c, c})
            Next
        Next
        Response.ContentType = "image/bmp"
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Response.BinaryWrite(ms.ToArray())
    End Sub
End Class
