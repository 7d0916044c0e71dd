' Lists the files of a folder one level above the page, 40 per page, saves uploaded images into
' that folder, and deletes files named in a posted form field. Page_Load runs on every request,
' postbacks included, before the click handlers. It resolves false_sing, the folder name taken
' from the "file" query value, and both handlers build their paths from it. inside_folder is the
' shared check that keeps the listed folder under the parent directory and each deleted path
' inside the listed folder.
Imports System.IO

Public Class qiye_admin_admin_page
    Inherits System.Web.UI.Page

    Protected WithEvents add_page_page As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents page_name As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents add_page_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents add_page_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents data_page As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents page_quantity_delete As Global.System.Web.UI.WebControls.Button
    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' One "imagename" row per file name; pds pages over its default view.
    ''' </summary>
    Dim tmptb As New DataTable()
    Dim pds As New PagedDataSource()
    Public ubb As New functionubb
    ''' <summary>
    ''' Folder name relative to the parent directory, set in Page_Load; defaults to "file_document".
    ''' </summary>
    Public false_sing As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan() '验证登陆
        '弹出警告框
        page_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文件删除操作')) {return false;}")
        If ubb.query_string("file") <> "" Then
            false_sing = ubb.query_string("file")
        Else
            false_sing = "file_document"
        End If
        ' A query value that resolves outside the parent directory, such as "..\..", falls back to
        ' the default folder.
        If Not inside_folder(Server.MapPath("../"), Server.MapPath("../" & false_sing)) Then
            false_sing = "file_document"
        End If
        Dim i, dqy As Integer
        If ubb.query_string("page_ye") = "" Then
            dqy = 1
        Else
            ' page_ye is 1-based: page_ye=3 gives CurrentPageIndex 2, so rows 80 to 119 are shown.
            dqy = CInt(ubb.query_string("page_ye"))
        End If
        tmptb.Columns.Add("imagename")
        Dim files() As String = Directory.GetFiles(Server.MapPath("../" & false_sing))
        Dim allfile As Integer = files.Length - 1
        '遍历文件并填充到数据表
        For i = 0 To allfile
            Dim dr As DataRow = tmptb.NewRow()
            dr.ItemArray = New Object() {Path.GetFileName(files(i))}
            tmptb.Rows.Add(dr)
        Next
        pds.DataSource = tmptb.DefaultView
        pds.AllowPaging = True
        pds.PageSize = 40
        pds.CurrentPageIndex = dqy - 1
        data_page.DataSource = pds
        data_page.DataBind()
        ' ubb.web_page gets the total file count and page count; for example, 95 files give 3
        ' pages.
        web_page.Text = ubb.web_page(tmptb.Rows.Count, pds.PageCount)
    End Sub

    Protected Sub add_page_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles add_page_ok.Click
        Dim file1 As String
        '读取文件不包含路径
        Dim filename As String = add_page_page.FileName
        '取得文件的扩展名
        Dim fileext As String = Path.GetExtension(filename)
        fileext = fileext.ToLower()
        Dim filesize As Integer = add_page_page.PostedFile.ContentLength
        If page_name.Text = "True" Then
            ' The name is the time to milliseconds plus Rnd's digits after "0.", with the
            ' lowercased extension; otherwise the client's file name is used with its spaces
            ' removed.
            file1 = DateTime.Now.ToString("yyyyMMddHHmmssfff") & Rnd().ToString().Substring(2) & fileext
        Else
            file1 = filename.Replace(" ", "")
        End If
        If filesize > 0 Then
            '判断是否为我们允许上传的文件类型
            If fileext = ".jpg" Or fileext = ".gif" Or fileext = ".png" Then
                ' The limit is 1,048,576 bytes, so a file of exactly 1MB is still saved.
                If filesize > 1024 * 1024 Then
                    add_page_ts.Text = "注意：文件大于1MB"
                Else
                    add_page_page.SaveAs(Server.MapPath("../" & false_sing & "/" & file1))
                    ' Reloads the page on the same folder so the new file appears in the list.
                    Response.Redirect("admin_page.aspx?file=" & false_sing)
                    add_page_ts.Text = "上传文件成功"
                End If
            Else
                '文件类型不符合，不能上传
                add_page_ts.Text = "上传的文件不是图象文件"
            End If
        Else
            add_page_ts.Text = "请选择文件的路径"
        End If
    End Sub

    Protected Sub page_quantity_delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles page_quantity_delete.Click
        If Request.Form("pagespl_int_id") <> "" Then
            Dim iiis As Integer
            ' The field holds comma-separated names; "a.jpg,b.png" gives two passes, and each path
            ' is checked before File.Delete.
            For iiis = 0 To Request.Form("pagespl_int_id").Split(","c).Length - 1
                Dim del_path As String = Server.MapPath("../" & false_sing & "/" & Request.Form("pagespl_int_id").Split(","c)(iiis))
                If inside_folder(Server.MapPath("../" & false_sing), del_path) Then
                    File.Delete(del_path)
                End If
            Next
        End If
        Response.Redirect("admin_page.aspx?file=" & false_sing)
    End Sub

    Private Function inside_folder(ByVal folder As String, ByVal target As String) As Boolean
        ' Trimming and then re-adding the separator means "C:\site\img\" is not matched by
        ' "C:\site\img2\x"; the comparison ignores case.
        Dim root As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Return Path.GetFullPath(target).StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function
End Class
