Imports System.IO
Imports System.Text.RegularExpressions

' Starts the site (start.sh) on free loopback ports over a copy of site/ with a fresh database, and stops it.
Public Class SiteFixture
    Implements IDisposable
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../.."))
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "site-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly BaseUrl As String
    Private ReadOnly proc As Process

    Public Sub New()
        Process.Start("cp", {"-r", Path.Combine(Root, "site"), Dir}).WaitForExit()
        File.Delete(Path.Combine(Dir, "App_Data/site.db"))
        Dim port = FreePort()
        BaseUrl = "http://127.0.0.1:" & port & "/"
        Dim psi As New ProcessStartInfo("bash", {Path.Combine(Root, "start.sh")})
        psi.Environment("NO_BUILD") = "1"
        psi.Environment("SITE_DIR") = Dir
        psi.Environment("PORT") = port.ToString()
        psi.Environment("DB_PORT") = FreePort().ToString()
        psi.Environment("DB_FILE") = Path.Combine(Dir, "App_Data/site.db")
        psi.Environment("MAIL_DIR") = Path.Combine(Dir, "mail")
        proc = Process.Start(psi)
        Using c As New HttpClient()
            For i = 1 To 120
                Try
                    c.GetAsync(BaseUrl & "parrot/admin.aspx").Result.EnsureSuccessStatusCode()
                    Exit For
                Catch ex As Exception
                    Threading.Thread.Sleep(1000)
                End Try
            Next
        End Using
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ' A new visitor: its own cookies (session).
    Public Function Visitor() As Browser
        Return New Browser(BaseUrl)
    End Function

    ' A visitor logged in as this member through the login form.
    Public Function Login(uid As String, password As String) As Browser
        Dim b = Visitor()
        b.Get("User_Login.aspx")
        Dim ok = b.Field("web_user_login_ok")
        b.Post("User_Login.aspx", New Dictionary(Of String, String) From {{b.Field("user_uid"), uid}, {b.Field("user_mima"), password}, {ok & ".x", "1"}, {ok & ".y", "1"}})
        Return b
    End Function

    ' Rows of a query on the site's database file.
    Public Function Rows(sql As String) As List(Of Dictionary(Of String, Object))
        Rows = New List(Of Dictionary(Of String, Object))
        Using c As New Microsoft.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(Dir, "App_Data/site.db"))
            c.Open()
            Dim cmd = c.CreateCommand()
            cmd.CommandText = sql
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For i = 0 To r.FieldCount - 1
                        d(r.GetName(i)) = r.GetValue(i)
                    Next
                    Rows.Add(d)
                End While
            End Using
        End Using
    End Function

    ' The mails the site sent, as the fixture's mail server keeps them, with encoded headers decoded.
    Public Function Mails() As String
        Dim all = String.Concat(Directory.GetFiles(Path.Combine(Dir, "mail"), "*", SearchOption.AllDirectories).Select(Function(f) File.ReadAllText(f)))
        Return Regex.Replace(all, "(=\?utf-8\?[BQ]\?[^?]*\?=\s*)+", Function(run) Text.Encoding.UTF8.GetString(Regex.Matches(run.Value, "=\?utf-8\?([BQ])\?([^?]*)\?=", RegexOptions.IgnoreCase).SelectMany(Function(w) If(w.Groups(1).Value.ToUpper() = "B", Convert.FromBase64String(w.Groups(2).Value), Text.Encoding.Latin1.GetBytes(Regex.Replace(w.Groups(2).Value.Replace("_", " "), "=([0-9A-F]{2})", Function(h) ChrW(Convert.ToInt32(h.Groups(1).Value, 16)).ToString())))).ToArray()), RegexOptions.IgnoreCase)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        proc.Kill(True)
        proc.WaitForExit()
        Directory.Delete(Dir, True)
    End Sub
End Class

<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class

' A visitor's browser: GET, and POST of a page's form with its hidden fields. It keeps cookies as browsers do
' (HttpClient's own container splits a cookie such as the cart's 1|1,2|1 at its commas) and follows redirects.
Public Class Browser
    Private ReadOnly client As HttpClient
    Private ReadOnly jar As New Dictionary(Of String, String)
    Public Html As String = ""

    Public Sub New(baseUrl As String)
        client = New HttpClient(New HttpClientHandler With {.UseCookies = False, .AllowAutoRedirect = False}) With {.BaseAddress = New Uri(baseUrl), .Timeout = TimeSpan.FromMinutes(5)}
    End Sub

    ' The posted name of the control whose id ends with id, on the page last read.
    Public Function Field(id As String) As String
        Return Regex.Match(Html, "name=""([^""]*" & id & ")""").Groups(1).Value
    End Function

    Public Function [Get](url As String) As String
        Return Send(url, Nothing)
    End Function

    ' Posts the form of the page last read (hidden fields kept) to url, with the given fields.
    Public Function Post(url As String, fields As Dictionary(Of String, String)) As String
        Return Send(url, New FormUrlEncodedContent(Form(fields)))
    End Function

    ' Posts like Post, as multipart/form-data with one file in the file input named fileField.
    Public Function PostFile(url As String, fields As Dictionary(Of String, String), fileField As String, fileName As String, data As Byte()) As String
        Dim content As New MultipartFormDataContent()
        For Each kv In Form(fields)
            content.Add(New StringContent(kv.Value), kv.Key)
        Next
        content.Add(New ByteArrayContent(data), fileField, fileName)
        Return Send(url, content)
    End Function

    Private Function Send(url As String, content As HttpContent) As String
        Html = Fetch(url, content).Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ' Sends the request with this visitor's cookies, keeps the cookies it sets, follows redirects; the final answer must be a success.
    Private Function Fetch(url As String, content As HttpContent) As HttpResponseMessage
        Dim target As New Uri(client.BaseAddress, url)
        Do
            Dim req As New HttpRequestMessage(If(content Is Nothing, HttpMethod.Get, HttpMethod.Post), target) With {.Content = content}
            If jar.Count > 0 Then req.Headers.TryAddWithoutValidation("Cookie", String.Join("; ", jar.Select(Function(c) c.Key & "=" & c.Value)))
            Dim res = client.SendAsync(req).Result, cookies As IEnumerable(Of String) = Nothing
            If res.Headers.TryGetValues("Set-Cookie", cookies) Then
                For Each c In cookies
                    Dim kv = c.Split(";"c)(0).Split("="c, 2)
                    If kv(1) = "" Then jar.Remove(kv(0)) Else jar(kv(0)) = kv(1)
                Next
            End If
            If res.Headers.Location Is Nothing Then Return res.EnsureSuccessStatusCode()
            target = New Uri(target, res.Headers.Location) : content = Nothing
        Loop
    End Function

    Private Function Form(fields As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim all As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            all(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For Each kv In fields
            all(kv.Key) = kv.Value
        Next
        Return all
    End Function

    ' GETs the captcha in this visitor's session and reads its 4 digits (web_aspx/web_captcha.aspx: 5x7 glyphs scaled 3x, 84x29 BMP).
    Public Function Captcha() As String
        Const g = "EHJLPHE4C4444EEH1248VV2421HE26AIV22VGU11HE68GUHHEV124888EHHEHHEEHHF12C"
        Dim b = Fetch("web_aspx/web_captcha.aspx", Nothing).Content.ReadAsByteArrayAsync().Result
        Captcha = ""
        For i = 0 To 3
            Dim s = ""
            For r = 0 To 6
                Dim v = 0
                For c = 0 To 4
                    v = v * 2 + If(b(54 + ((23 - 3 * r) * 84 + 5 + 20 * i + 3 * c) * 3) < 128, 1, 0)
                Next
                s &= "0123456789ABCDEFGHIJKLMNOPQRSTUV"(v)
            Next
            Captcha &= g.IndexOf(s) \ 7
        Next
    End Function
End Class
