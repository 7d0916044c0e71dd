' Admin page that creates and deletes custom page pairs: an HTML template at
' ../web_html/diyaspx_<name>.html and an empty ../diyaspx_<name>.aspx. Page_Load calls
' ubb.cms_anquan first, then handles a deletefile=True request, while the button handler writes a
' new pair. Both paths use IsDirectlyIn to reject names that resolve outside the expected folder,
' and both end by redirecting back to this page.
Imports Microsoft.VisualBasic
Imports System.data
Imports System.IO

Partial Class parrot_admin_StyleControl_table
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    ''' <summary>
    ''' Built with the page object; holds full paths of every file in ../web_html/, not only
    ''' diyaspx_ ones.
    ''' </summary>
    Public diyaspx_files As String() = Directory.GetFiles(Server.MapPath("../web_html/")) '定义自定义列表页
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' The path value is used as given, so path=diyaspx_a targets diyaspx_a.html and
        ' diyaspx_a.aspx. Both files are deleted only when both pass the check, and the redirect
        ' happens either way.
        If ubb.query_string("deletefile") = "True" And ubb.query_string("path") <> "" Then
            Dim htmlFile As String = Server.MapPath("../web_html/" & ubb.query_string("path") & ".html")
            Dim aspxFile As String = Server.MapPath("../" & ubb.query_string("path") & ".aspx")
            If IsDirectlyIn(Server.MapPath("../web_html/"), htmlFile) And IsDirectlyIn(Server.MapPath("../"), aspxFile) Then
                File.Delete(htmlFile)
                File.Delete(aspxFile)
            End If
            Response.Redirect("admin_StyleControl_table.aspx")
        End If
    End Sub

    ''' <summary>
    ''' True only when the file's resolved parent folder equals baseDir, ignoring case and a
    ''' trailing separator. For example, a name like "a/b" gives parent web_html\a and returns
    ''' False.
    ''' </summary>
    Private Function IsDirectlyIn(ByVal baseDir As String, ByVal filePath As String) As Boolean
        Dim fileDir As String = Path.GetDirectoryName(Path.GetFullPath(filePath))
        Dim fullBase As String = Path.GetFullPath(baseDir)
        Return String.Compare(fileDir.TrimEnd(Path.DirectorySeparatorChar), fullBase.TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase) = 0
    End Function

    Protected Sub diy_aspx_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles diy_aspx_ok.Click
        If aspx_name.Text = "" Then
            diy_aspx_ts.Text = "文件名不能为空，请修正后重试"
        ElseIf Not (IsDirectlyIn(Server.MapPath("../web_html/"), Server.MapPath("../web_html/diyaspx_" + aspx_name.Text + ".html")) And IsDirectlyIn(Server.MapPath("../"), Server.MapPath("../diyaspx_" + aspx_name.Text + ".aspx"))) Then
            diy_aspx_ts.Text = "文件名无效，请修正后重试"
        Else
            Dim html As String = "<head>" & vbCr
            html += "<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"" />" & vbCr
            html += "<meta http-equiv=""X-UA-Compatible"" content=""IE=EmulateIE7"" />" & vbCr
            html += "<title>网页名称</title>" & vbCr
            html += "<meta name=""keywords"" content=""网页关键字""/>" & vbCr
            html += "<meta name=""description"" content=""网页介绍"" />" & vbCr
            html += "css代码和JS代码写这里" & vbCr
            html += "</head>" & vbCr
            html += "<body>" & vbCr
            html += "[!--FormServer--]" & vbCr
            html += "html代码写这里" & vbCr
            html += "[!--/FormServer--]" & vbCr
            html += "</body>" & vbCr
            ' WriteAllText overwrites any existing file of the same name.
            File.WriteAllText(Server.MapPath("../web_html/diyaspx_" + aspx_name.Text + ".html"), html, System.Text.Encoding.GetEncoding("UTF-8"))
            File.WriteAllText(Server.MapPath("../diyaspx_" + aspx_name.Text + ".aspx"), "", System.Text.Encoding.GetEncoding("UTF-8"))
            Response.Redirect("admin_StyleControl_table.aspx")
        End If


    End Sub
End Class
