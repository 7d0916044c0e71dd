' Lets an administrator list, create, edit, bulk-delete and upload files in the html folder one
' level above this page. On every request Page_Load binds the grid to a table of each file's name
' and last write time. When the query string has update=True and a url, the first display preloads
' that file into the editor and swaps the create button for the update button. Each handler passes
' the submitted name through IsHtmlFile before writing or deleting. Most handlers then redirect to
' admin_diyhtml.aspx so the list is rebuilt.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO

Partial Class parrot_admin_diyhtml
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Built fresh on each request; its two columns are added in Page_Load before filling.
    ''' </summary>
    Dim tmptb As New DataTable
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.query_string("update") = "True" And ubb.query_string("url") <> "" AndAlso IsHtmlFile(ubb.query_string("url")) Then
            If Not IsPostBack Then
                html_code.Text = ubb.request_file("../html/" + ubb.query_string("url"))
                ' The name box drops ".html" and is locked, because the update handler writes back
                ' to the url from the query string, not to this box.
                html_name.Text = ubb.query_string("url").Replace(".html", "")
                html_name.ReadOnly = True
                update_html_ok.Visible = True
                diy_html_ok.Visible = False
            End If
        End If

        ' The list is rebuilt on postbacks too, so it shows the folder as it is after a save or
        ' upload.
        tmptb.Columns.Add("htmlename")
        tmptb.Columns.Add("htmltime")
        Dim rowvalue() As String = Directory.GetFiles(Server.MapPath("../html"))
        Dim i As Integer
        Dim dr As DataRow

        For i = 0 To rowvalue.Length - 1
            dr = tmptb.NewRow
            ' Every file in the folder is listed whatever its extension, for example "about.html"
            ' with its last write time.
            dr.ItemArray = New Object() {Path.GetFileName(rowvalue(i)), File.GetLastWriteTime(rowvalue(i))}
            tmptb.Rows.Add(dr)
        Next
        diyhtml_data.DataSource = tmptb
        diyhtml_data.DataBind()
    End Sub

    Protected Sub diy_html_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles diy_html_ok.Click
        If html_name.Text = "" Or html_code.Text = "" Then
            diy_html_ts.Text = "有必填项没填，请修正后重试！"
        Else
            Dim html As String = html_code.Text
            ' Removes runat="server" in any letter case, so <div runat="SERVER"> becomes <div >.
            html = System.Text.RegularExpressions.Regex.Replace(html, "(runat=""server"")", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' ".html" is appended before the check. An existing file of that name is overwritten.
            ' If the check fails, nothing is written, but the redirect still happens.
            If IsHtmlFile(html_name.Text + ".html") Then
                File.WriteAllText(Server.MapPath("../html/" + html_name.Text + ".html"), html, System.Text.Encoding.GetEncoding("UTF-8"))
            End If
            Response.Redirect("admin_diyhtml.aspx")
        End If
    End Sub

    Protected Sub html_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles html_quantity_delete.Click
        If Request.Form("checkbox_diyhtml") <> "" Then
            ' Checked boxes sharing this name arrive comma-joined, so "a.html,b.html" deletes two
            ' files.
            For i As Integer = 0 To Request.Form("checkbox_diyhtml").Split(","c).Length - 1
                Dim name As String = Request.Form("checkbox_diyhtml").Split(","c)(i)
                If IsHtmlFile(name) Then
                    File.Delete(Server.MapPath("../html/" & name))
                End If
            Next
        End If
        Response.Redirect("admin_diyhtml.aspx")
    End Sub

    Protected Sub update_html_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_html_ok.Click
        If html_name.Text = "" Or html_code.Text = "" Then
            diy_html_ts.Text = "有必填项没填，请修正后重试！"
        Else
            Dim html As String = html_code.Text
            html = System.Text.RegularExpressions.Regex.Replace(html, "(runat=""server"")", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' Only a url ending in .html, in any case, is written, and the success message appears
            ' only then.
            If IsHtmlFile(ubb.query_string("url")) AndAlso Path.GetExtension(ubb.query_string("url")).ToLower = ".html" Then
                File.WriteAllText(Server.MapPath("../html/" + ubb.query_string("url")), html, System.Text.Encoding.GetEncoding("UTF-8"))
                diy_html_ts.Text = "保存成功！"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resolves the name under the html folder and returns true only if the full path stays inside
    ''' it. For example, "../x.html" resolves outside and fails. The extension is not checked here.
    ''' The trim-then-append gives exactly one trailing separator, so a sibling folder such as
    ''' "html2" does not pass the prefix test.
    ''' </summary>
    Private Function IsHtmlFile(ByVal name As String) As Boolean
        Dim baseDir As String = Path.GetFullPath(Server.MapPath("../html")).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim target As String = Path.GetFullPath(Server.MapPath("../html/" & name))
        Return target.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)
    End Function

    Protected Sub fileupload_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fileupload_ok.Click
        ' Spaces are stripped from the client file name before it is used as the saved name.
        Dim strSrcFile As String = FileUpload_url.FileName.Replace(" ", "")
        Dim strExtension As String = Path.GetExtension(strSrcFile)
        Dim intFileSize As Integer = FileUpload_url.PostedFile.ContentLength
        ' Size is zero when no file was chosen, which leads to the final alert.
        If intFileSize > 0 AndAlso IsHtmlFile(strSrcFile) Then
            Select Case strExtension.ToLower
                Case ".html"
                    ' 1048576 bytes is 1 MB. Response.End stops the page so only the
                    ' alert-and-redirect script is sent.
                    If intFileSize <= 1048576 Then
                        FileUpload_url.SaveAs(Server.MapPath("../html/" & strSrcFile))
                        Response.Write("<script>alert('恭喜，用户自定义Html文件上传成功');document.location.href='admin_diyhtml.aspx';</script>")
                        Response.End()
                    Else
                        ' An oversized file only gets an alert, and the page continues rendering
                        ' normally.
                        Response.Write("<script>alert('对不起，上传的Html文件不能大于 1 MB');</script>")
                    End If
                Case Else
                    Response.Write("<script>alert('对不起，上传的不是有效的Html文件！ ');</script>")
            End Select
        Else
            Response.Write("<script>alert('请选择正确的Html文件路径后再执行上传操作！');</script>")
        End If
    End Sub

End Class
