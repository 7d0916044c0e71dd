Imports System.Web.UI.WebControls

Partial Public Class user_user_images
    Inherits System.Web.UI.Page

    Dim tmptb As New DataTable                         '当前Web路径下的文件数据表
    Dim pds As New PagedDataSource               '数据表的可分页视图

    Public ubb As New functionubb
    ''' <summary>
    ''' Set in Page_Load to the subfolder name under the user's folder, taken from the file query
    ''' value or defaulting to image, and then used for creating, listing and linking that folder.
    ''' </summary>
    Public false_sing As String               '操作标识，通过不同的标识进行文件上传下载操作

    Protected Sub add_page_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_page_ok.Click    '文件加入的操作
        Dim path As String                        '文件路径
        Dim savepath As String                    '服务器保存路径
        Dim fileExtension As String               '文件后缀
        Dim fileSize As Integer                   '文件的大小

        path = add_page_page.FileName
        fileExtension = System.IO.Path.GetExtension(path)
        fileSize = add_page_page.PostedFile.ContentLength
        ' The stored name is a month-day-hour-minute-second-year stamp, the digits of Rnd() after
        ' "0.", a dash, then the client's file name, so repeated uploads of the same file get
        ' distinct names.
        savepath = Date.Now.ToString("MM-dd-HH-mm-ss-yyyy-") + Rnd().ToString.Substring(2) + "-" + path

        If fileSize > 0 Then
            ' The comparison is exact, so only these four spellings pass; a name ending in .Jpg
            ' falls through to the not-an-image message.
            If (fileExtension = ".jpg" Or fileExtension = ".JPG" Or fileExtension = ".gif" Or fileExtension = ".GIF") Then
                ' 1048576 is 1024 × 1024 bytes; a file of exactly that size is still accepted.
                If fileSize > 1048576 Then
                    add_page_ts.Text = "上传的文件不能大于1MB"
                Else
                    ' Uploads always go to the image subfolder whatever folder is being viewed,
                    ' with spaces stripped from the generated name.
                    add_page_page.SaveAs(Server.MapPath("user_document/" + Server.UrlDecode(Session.Item("user_name")) + "/image/" + savepath.Replace(" ", "")))
                    ' Redirecting without a query string reloads the first page of the image
                    ' folder, so the new file shows in a fresh listing.
                    Response.Redirect("user_images.aspx")
                End If
            Else
                add_page_ts.Text = "上传的文件不是图象文件"
            End If
        Else
            add_page_ts.Text = "请选择文件的路径"
        End If
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim page_select As Integer                '页面路径选择

        If (ubb.user_login_boolean = False) Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" + ubb.url + "User_Login.aspx';</script>")
            ' Ending the response stops the request here, so nothing below runs without a login.
            Response.End()
        End If

        '添加批量删除功能在发生删除操作的时候，出现是删除对话框
        image_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文件删除操作')) {return false;}")

        '根据不同文件的传递进行操作的控制
        If ubb.query_string("file") <> "" Then
            false_sing = ubb.query_string("file")
        Else
            false_sing = "image"
        End If

        ' A requested folder that resolves outside the user's own folder, for example one
        ' containing "..", is replaced with image.
        If Not IsInUserFolder(Server.MapPath("user_document/" + Server.UrlDecode(Session.Item("user_name"))) + "/" + false_sing) Then
            false_sing = "image"
        End If

        ' The folder is created before listing so GetFiles always has a directory to read.
        If System.IO.Directory.Exists(Server.MapPath("user_document/" + Server.UrlDecode(Session.Item("user_name"))) + "/" + false_sing) = False Then
            System.IO.Directory.CreateDirectory(Server.MapPath("user_document/" + Server.UrlDecode(Session.Item("user_name"))) + "/" + false_sing)
        End If

        If ubb.query_string("page_ye") = "" Then                  '页面控制的避免索引错误
            page_select = 1
        Else
            page_select = ubb.query_string("page_ye")
        End If

        '添加需要的返回的数据表的可分页状态，包括页面的大小，总页面数量

        ' Create the DataTable
        tmptb.Columns.Add("imagename") '列名

        ' Fill it with the addresses of all the files
        Dim s As String() = IO.Directory.GetFiles(Server.MapPath("user_document/" + Server.UrlDecode(Session.Item("user_name"))) + "/" + false_sing)

        Dim file_length As Integer

        For file_length = 0 To s.Length - 1
            Dim dr As DataRow  '行
            dr = tmptb.NewRow
            ' Each row holds a web URL under ubb.url, not a disk path; only the file name is taken
            ' from the disk result.
            dr.ItemArray = New Object() {ubb.url + "user/user_document/" + Server.UrlDecode(Session.Item("user_name")) + "/" + false_sing + "/" + System.IO.Path.GetFileName(s(file_length))}
            tmptb.Rows.Add(dr)
        Next

        pds.DataSource = tmptb.DefaultView          '赋已经建立好的可以分页的数据表
        pds.AllowPaging = True
        pds.PageSize = 20                           '一页中显示的大小
        ' page_ye is one-based while the index is zero-based: page_ye=3 gives index 2, showing
        ' rows 40 to 59.
        pds.CurrentPageIndex = page_select - 1      '当前页面
        data_page.DataSource = pds                  '绑定数据控件
        data_page.DataBind()
        ' The footer gets the total file count and page count, e.g. 45 files at 20 per page give 3
        ' pages.
        web_page.Text = ubb.web_page((tmptb.Rows.Count), pds.PageCount)    '页脚信息
    End Sub

    Protected Sub image_quantity_delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles image_quantity_delete.Click
        '批量删除，根据返回多选框的信息，判断哪些多选框选中，从而确认需要删除的文件数
        Dim int_id As Integer

        If Request.Form("image_int_id") <> "" Then
            For int_id = 0 To (Request.Form("image_int_id").Split(",")).Length - 1
                ' The posted value is a comma-separated list; each entry is mapped to a disk path
                ' relative to this page before checking.
                Dim target As String = Server.MapPath(Request.Form("image_int_id").Split(",")(int_id))
                If IsInUserFolder(target) Then
                    System.IO.File.Delete(target)
                End If
            Next
        End If
        ' Passing file and page_ye back returns the user to the same folder and page after
        ' deleting.
        Response.Redirect("user_images.aspx?file=" + ubb.query_string("file") + "&page_ye=" + ubb.query_string("page_ye"))
    End Sub

    Private Function IsInUserFolder(ByVal fullPath As String) As Boolean
        Dim baseDir As String = System.IO.Path.GetFullPath(Server.MapPath("user_document/" + Server.UrlDecode(Session.Item("user_name"))))
        ' The trailing separator keeps a sibling such as a folder named bob2 from matching a base
        ' of bob.
        If Not baseDir.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            baseDir += System.IO.Path.DirectorySeparatorChar
        End If
        ' Both paths are normalised first, so relative segments cannot slip past the prefix test.
        Return System.IO.Path.GetFullPath(fullPath).StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
