' Lists the files in the mdb_bak folder and lets an admin create, download, restore or delete
' database backups. Backups are copies of the live database file, whose path comes from the
' "parrot0" column of the first "item" row of an XML file located through ubb.url(). Every backup
' name taken from the query string or form goes through bak_path before the disk is touched.
' Page_Load calls ubb.cms_anquan first, then binds the file list, then handles any download or
' restore request.
Partial Public Class parrot_admin_data_bak
    Inherits System.Web.UI.Page
    Public tmptb As New DataTable
    Public pds As New PagedDataSource
    Public ubb As New functionubb
    Public false_sing As String
    Private Function bak_path(ByVal name As String) As String
        ' The base directory gets exactly one trailing separator, so the prefix check below cannot
        ' match a sibling folder such as mdb_bak2.
        Dim baseDir As String = System.IO.Path.GetFullPath(Server.MapPath("../mdb_bak")).TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
        Dim fullPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(baseDir, name))
        ' Rejects names that resolve outside the folder, such as "..\x", and names that resolve to
        ' the folder itself, such as ".", where the full path equals baseDir.
        If Not fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) OrElse fullPath.Length = baseDir.Length Then
            Throw New ArgumentException("name")
        End If
        Return fullPath
    End Function
    Sub [file](ByVal name As String)
        Dim myFile As New System.IO.FileInfo(bak_path(name))
        Response.Clear()
        Response.ClearContent()
        Response.ClearHeaders()
        ' The name is turned into bytes with the request's encoding and then URL-encoded, so
        ' non-ASCII names survive in the header.
        Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(Request.ContentEncoding.GetBytes(name)))
        Response.AddHeader("Content-Length", myFile.Length.ToString())
        Response.AddHeader("Content-Transfer-Encoding", "binary")
        Response.ContentType = "application/octet-stream"
        Response.ContentEncoding = System.Text.Encoding.GetEncoding("gb2312")
        Response.WriteFile(myFile.FullName)
        Response.Flush()
        ' Ending the response after the flush stops the page markup from being appended to the
        ' file bytes.
        Response.End()
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        tmptb.Columns.Add("imagename")
        Dim tmpstring() As String = System.IO.Directory.GetFiles(Server.MapPath("../mdb_bak"))
        For i As Integer = 0 To tmpstring.Length - 1
            Dim tmpnewrow As DataRow = tmptb.NewRow
            ' Each file becomes one row holding only its name in the single "imagename" column.
            tmpnewrow.ItemArray = New Object() {System.IO.Path.GetFileName(tmpstring(i))}
            tmptb.Rows.Add(tmpnewrow)
        Next
        data_bak.DataSource = tmptb.DefaultView
        data_bak.DataBind()
        ' Download and restore run after binding, and both end the response.
        If ubb.query_string("mdb_bak_DownLoad") <> "" Then
            [file](ubb.query_string("mdb_bak_DownLoad"))
        End If
        If ubb.query_string("mdb_bak_back") <> "" Then
            Dim ds1 As New DataSet
            ds1.ReadXml(Server.MapPath(ubb.url() & "webconfig"))
            Try
                Dim bakFile As String = bak_path(ubb.query_string("mdb_bak_back"))
                If Not System.IO.File.Exists(bakFile) Then
                    Throw New System.IO.FileNotFoundException(bakFile)
                End If
                ' The live file is deleted before the backup is copied in. Any exception here,
                ' such as a locked file, shows the refusal alert.
                System.IO.File.Delete(Server.MapPath("../" & ds1.Tables("item").Rows(0).Item("parrot0")))
                System.IO.File.Copy(bakFile, Server.MapPath("../" & ds1.Tables("item").Rows(0).Item("parrot0")))
                Response.Write("<script>alert('恭喜你！数据库备份恢复成功。');document.location.href='admin_data_bak.aspx';</script>")
                Response.End()
            Catch abort As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Response.Write("<script>alert('对不起，数据库正被打开并访问中，数据库备份恢复被拒绝。。');document.location.href='admin_data_bak.aspx';</script>")
                Response.End()
            End Try
        End If
    End Sub
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ds1 As New DataSet
        ds1.ReadXml(Server.MapPath(ubb.url() & "webconfig"))
        ' The backup name is the current time to the second with an .asp extension. A second click
        ' in the same second makes File.Copy throw, because overwriting is not allowed.
        System.IO.File.Copy(Server.MapPath("../" & ds1.Tables("item").Rows(0).Item("parrot0")), Server.MapPath("../mdb_bak/" & DateTime.Now.ToString("yyyy-MM-dd-HH-mm-ss") & ".asp"))
        Response.Redirect("admin_data_bak.aspx")
    End Sub

    Protected Sub mdb_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mdb_delete.Click
        If Request.Form("mdb_bak_name") <> "" Then
            ' The selected names arrive as one comma-joined value. Each name is checked by
            ' bak_path, so an invalid name throws and the names after it are not deleted.
            For i As Integer = 0 To Request.Form("mdb_bak_name").Split(","c).Length - 1
                System.IO.File.Delete(bak_path(Request.Form("mdb_bak_name").Split(","c)(i)))
            Next
        End If
        Response.Redirect("admin_data_bak.aspx")
    End Sub
End Class
