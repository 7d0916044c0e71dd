Partial Class parrot_admin_uploadcms
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Private loadwebfile As New Net.WebClient
    ''' <summary>
    ''' Asks the configured update address for its headers first. Only a response whose
    ''' Content-Length exceeds 223 is treated as an update document; a missing header converts to 0
    ''' and lands in the "already latest" branch.
    ''' </summary>
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Dim httprequest As Net.WebRequest
            Dim httpresponse As Net.WebResponse
            Dim lenth As Integer = 0
            httprequest = Net.WebRequest.Create(ubb.xml_tables("web_config.xml", "pz_upload_url"))
            httprequest.Method = "HEAD"
            httpresponse = httprequest.GetResponse
            lenth = Convert.ToInt32(httpresponse.Headers.Item("CONTENT-LENGTH"))
            httpresponse.Close()
            If lenth > 223 Then
                ' Overwrites the local web_upload.xml with the remote document. Button4_Click
                ' later reads its file list, SQL list, edition and next upload URL from
                ' web_upload.xml.
                loadwebfile.DownloadFile(ubb.xml_tables("web_config.xml", "pz_upload_url"), Server.MapPath("../web_xml/web_upload.xml"))
                Dim str As String
                Dim web_version, web_new_version As String
                str = ubb.xml_tables("web_upload.xml", "upload_file") & vbCr & "===========数据库更新信息===========" & vbCr & ubb.xml_tables("web_upload.xml", "upload_data")
                web_version = ubb.xml_tables("web_config.xml", "pz_edition")
                web_new_version = ubb.xml_tables("web_upload.xml", "edition")
                ' A negative result means the remote edition is newer. For example, local "1.2"
                ' against remote "1.10" compares 2 with 10 and gives -1, so the update text is
                ' shown and Button4 is enabled.
                If CompareVersion(web_version, web_new_version) < 0 Then
                    TextBox1.Text = str
                    Button4.Enabled = True
                Else
                    TextBox1.Text = "当前系统已经是最新版本，无需升级"
                End If
            Else
                TextBox1.Text = "当前系统已经是最新版本，无需升级"
            End If
        Catch ex As Exception
            ' Any failure lands here, including a network error, a bad header or a non-numeric
            ' version segment thrown by CompareVersion.
            TextBox1.Text = "获取远程更新文档错误，请稍后再试！"
        End Try
    End Sub

    Protected Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim str As String = "", i As Integer
        Dim upload_file_allurl() As String
        ' upload_file is a "|"-separated list of "url,localpath" pairs. All spaces are removed
        ' before the list is split.
        If ubb.xml_tables("web_upload.xml", "upload_file").Replace(" ", "") <> "" Then
            Dim upload_file_str As String = ubb.xml_tables("web_upload.xml", "upload_file").Replace(" ", "")
            upload_file_allurl = upload_file_str.Split(New Char() {"|"c})
            For i = 0 To upload_file_allurl.Length - 1
                Try
                    Dim upload_file_oneurl() As String
                    Dim httprequest As Net.WebRequest
                    Dim httpresponse As Net.WebResponse
                    Dim lenth As Integer = 0
                    ' An entry without a comma throws on index 1. The Catch then records it as a
                    ' failed line rather than stopping the loop.
                    upload_file_oneurl = upload_file_allurl(i).Split(New Char() {","c})
                    httprequest = Net.WebRequest.Create(upload_file_oneurl(0))
                    httprequest.Method = "HEAD"
                    httpresponse = httprequest.GetResponse
                    lenth = Convert.ToInt32(httpresponse.Headers.Item("CONTENT-LENGTH"))
                    httpresponse.Close()
                    ' A zero or missing Content-Length counts as a failure, and nothing is
                    ' downloaded for that entry.
                    If lenth > 0 Then
                        loadwebfile.DownloadFile(upload_file_oneurl(0), Server.MapPath(upload_file_oneurl(1)))
                        str = str & (i + 1) & "、 " & upload_file_oneurl(1) & "  更新成功   " & vbCr
                    Else
                        str = str & (i + 1) & "、  更新失败   " & vbCr
                    End If
                Catch ex As Exception
                    str = str & (i + 1) & "、  更新失败   " & vbCr
                End Try
            Next
        End If
        str = str & "===========数据库更新信息===========" & vbCr
        If ubb.xml_tables("web_upload.xml", "upload_data").Replace(" ", "") <> "" Then
            Dim upload_data_allurl() As String, z As Integer
            ' Spaces are stripped only for the emptiness test. Each "|"-separated statement is
            ' passed to sql_execute exactly as written, and numbering restarts at 1.
            Dim upload_data_str As String = ubb.xml_tables("web_upload.xml", "upload_data")
            upload_data_allurl = upload_data_str.Split(New Char() {"|"c})
            For z = 0 To upload_data_allurl.Length - 1
                Try
                    ubb.sql_execute(upload_data_allurl(z))
                    str = str & (z + 1) & "、 " & upload_data_allurl(z) & "  更新成功   " & vbCr
                Catch ex As Exception
                    str = str & (z + 1) & "、 " & upload_data_allurl(z) & "  更新失败   " & vbCr
                End Try
            Next
        End If
        ' A single failed file or statement leaves web_config.xml untouched. The stored edition
        ' stays old, so the next check offers the same update again.
        If str.Contains("更新失败") Then
            TextBox1.Text = str & vbCr & "更新失败"
        Else
            Dim dst As New DataSet
            dst.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_config.xml"))
            ' Only row 0 of the "item" table is edited. Its new edition and upload URL make the
            ' next Button3 check compare against, and fetch from, the newly installed release.
            Dim P As DataRow = dst.Tables.Item("item").Rows(0)
            P.Item("pz_edition") = ubb.xml_tables("web_upload.xml", "edition")
            P.Item("pz_upload_url") = ubb.xml_tables("web_upload.xml", "upload_url")
            dst.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_config.xml"))
            TextBox1.Text = str & vbCr & "更新完毕"
        End If
    End Sub

    ''' <summary>
    ''' Compares dot-separated numeric segments left to right and treats missing segments as 0. For
    ''' example, "2.0" against "2" returns 0, and "1.3" against "1.2.9" returns 1. CInt throws on a
    ''' non-numeric segment.
    ''' </summary>
    Private Function CompareVersion(ByVal a As String, ByVal b As String) As Integer
        Dim pa() As String = a.Split("."c), pb() As String = b.Split("."c)
        Dim k As Integer
        For k = 0 To Math.Max(pa.Length, pb.Length) - 1
            Dim va As Integer = 0, vb As Integer = 0
            If k < pa.Length Then va = CInt(pa(k))
            If k < pb.Length Then vb = CInt(pb(k))
            If va <> vb Then Return va.CompareTo(vb)
        Next
        Return 0
    End Function
End Class
