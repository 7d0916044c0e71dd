' Lets an admin page list, create, edit, upload and batch-delete CSS files kept in the user_css
' folder beside the page's parent directory. Page_Load always rebuilds the file list into a grid,
' and when the query string carries update=True and a url it loads that file into the editor on
' first request. Every handler that reads, writes or deletes a file builds its path through
' CssFilePath, which rejects names resolving outside the folder. Create, delete and upload end by
' redirecting or sending script back to this page, so the list is rebuilt with the change.
Imports System.IO
Partial Class parrot_admin_diycss
    Inherits System.Web.UI.Page

    Dim tmptb As New DataTable
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()

        If ubb.query_string("update") = "True" And ubb.query_string("url") <> "" Then
            If IsPostBack = False Then
                ' Called only for its check: a url resolving outside user_css throws a 400 before
                ' the file is read.
                CssFilePath(ubb.query_string("url"))
                Css_code.Text = ubb.request_file("../user_css/" & ubb.query_string("url"))
                Css_name.Text = ubb.query_string("url").Replace(".css", "") '此刻不用再加 .css
                ' Locked because the update handler saves to the url in the query string, not to
                ' this box.
                Css_name.ReadOnly = True '只读，不可点修改
                update_Css_ok.Visible = True
                diy_Css_ok.Visible = False
            End If
        End If

        '以下是css数据显示
        tmptb.Columns.Add("cssename") '文件名
        tmptb.Columns.Add("csstime") '文件修改时间
        ' The list is rebuilt on every request, postbacks included, so it reflects writes from the
        ' handler that runs afterwards.
        Dim dir = Directory.GetFiles(Server.MapPath("../user_css")) '文件目录
        For i = 0 To dir.Length - 1
            Dim drow As DataRow = tmptb.NewRow
            drow.ItemArray = New Object() {Path.GetFileName(dir(i)), File.GetLastWriteTime(dir(i))}
            tmptb.Rows.Add(drow)
        Next
        diyCss_data.DataSource = tmptb
        diyCss_data.DataBind()

    End Sub

    Protected Sub diy_css_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles diy_Css_ok.Click

        If Css_name.Text = "" Or Css_code.Text = "" Then
            diy_Css_ts.Text = "有必填项没填，请修正后重试！"
        Else
            ' The ".css" suffix is appended here, so a name typed as "site" is saved as site.css
            ' and overwrites any file already named so.
            File.WriteAllText(CssFilePath(Css_name.Text & ".css"), Css_code.Text, System.Text.Encoding.GetEncoding("UTF-8"))
            Response.Redirect("admin_diycss.aspx")
        End If
    End Sub

    '批量删除 
    Protected Sub css_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Css_quantity_delete.Click
        Dim i As Integer
        If Request.Form("checkbox_diycss") <> "" Then
            ' The posted value holds every checked box's file name joined by commas; each piece is
            ' deleted through the path check.
            For i = 0 To Request.Form("checkbox_diycss").Split(","c).Length - 1 '因为使用,做分割，故此需要再计算数组长度
                File.Delete(CssFilePath(Request.Form("checkbox_diycss").Split(","c)(i))) '删除文件
            Next i
        End If
        Response.Redirect("admin_diycss.aspx")
        '---------批量删除结束
    End Sub

    '更新
    Protected Sub update_css_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_Css_ok.Click
        If Css_name.Text = "" Or Css_code.Text = "" Then
            diy_Css_ts.Text = "有必填项没填，请修正后重试！"
        Else
            Dim cssnr As String = Css_code.Text
            File.WriteAllText(CssFilePath(ubb.query_string("url")), cssnr, System.Text.Encoding.GetEncoding("UTF-8"))
            diy_Css_ts.Text = "保存成功！"
        End If
    End Sub

    '文件上传
    Protected Sub fileupload_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fileupload_ok.Click
        Dim postedFileName As String = FileUpload_url.FileName.Replace(" ", "") '获取文件名，并处理掉空格
        Dim saveFileNameHzm As String

        saveFileNameHzm = Path.GetExtension(postedFileName) '后缀名
        Dim fileSize As Integer = FileUpload_url.PostedFile.ContentLength '获取文件大小 single  byte方式
        If fileSize > 0 Then
            If saveFileNameHzm.ToLower = ".css" Then
                ' 1048576 bytes is 1 MB, so a 1048577-byte file is refused.
                If fileSize > 1 * 1048576 Then
                    Response.Write("<script>alert('对不起，上传的css文件不能大于 1 MB');</script>")
                Else
                    FileUpload_url.SaveAs(CssFilePath(postedFileName)) '保存 
                    Response.Write("<script>alert('恭喜，用户自定义Css文件上传成功');document.location.href='admin_diycss.aspx';</script>")
                    ' Stops the page here so the written script, which reloads the list, is the
                    ' whole response.
                    Response.End()
                End If
            Else
                Response.Write("<script>alert('对不起，上传的不是有效的Css文件！ ');</script>")
            End If

        Else
            Response.Write("<script>alert('请选择正确的Css文件路径后再执行上传操作！');</script>")
        End If
    End Sub

    Private Function CssFilePath(ByVal name As String) As String
        Dim baseDir As String = Path.GetFullPath(Server.MapPath("../user_css"))
        ' The trailing separator stops a sibling such as "user_css2" from passing the prefix test
        ' below.
        If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseDir &= Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(Path.Combine(baseDir, name))
        ' For "..\x.css" the full path leaves the folder, fails the prefix test and throws;
        ' "a.css" passes.
        If Not fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
            Throw New System.Web.HttpException(400, "Invalid file name.")
        End If
        Return fullPath
    End Function

End Class
