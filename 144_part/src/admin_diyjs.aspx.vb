' Lets an administrator list, create, edit, upload and bulk-delete the JavaScript files kept in
' the user_js folder one level above this page. Each handler that reads, writes or deletes a
' single file first checks the requested name with UserJsPath, which returns Nothing unless the
' resolved path stays inside that folder. Page_Load fills the edit form when the query carries
' update=True and a url, and on every request rebuilds the file listing. Create and delete
' redirect back to this page so the listing shows the change.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO

Partial Class parrot_admin_diyjs
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilt on each request with two columns, file name and last write time, as the grid's data
    ''' source.
    ''' </summary>
    Dim tmptb As New Data.DataTable
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Edit mode is entered only on first load and only for a url that resolves inside user_js;
        ' the name box is locked because saving writes to the file named by url, not to the typed
        ' name.
        If ubb.query_string("update") = "True" And Not ubb.query_string("url") = "" AndAlso Not IsPostBack AndAlso UserJsPath(ubb.query_string("url")) IsNot Nothing Then
            Js_code.Text = ubb.request_file("../user_js/" & ubb.query_string("url"))
            Js_name.Text = ubb.query_string("url").Replace(".js", "")
            Js_name.ReadOnly = True
            update_Js_ok.Visible = True
            diy_Js_ok.Visible = False
        End If

        '读取目录下所有js的文件
        tmptb.Columns.Add("jsename")
        tmptb.Columns.Add("jstime")
        ' Lists files directly in the folder, of any extension, without subfolders.
        Dim str As String() = Directory.GetFiles(Server.MapPath("../user_js"))
        Dim Rowsi As DataRow
        Dim i As Integer
        For i = 0 To str.Length - 1
            Rowsi = tmptb.NewRow()
            Rowsi.ItemArray = New Object() {Path.GetFileName(str(i)), File.GetLastWriteTime(str(i))}
            tmptb.Rows.Add(Rowsi)
        Next
        diyJs_data.DataSource = tmptb
        diyJs_data.DataBind()

    End Sub

    Private Function UserJsPath(ByVal name As String) As String
        Dim baseDir As String = Path.GetFullPath(Server.MapPath("../user_js")).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(Path.Combine(baseDir, name))
        ' The length test rejects a name such as "." that resolves to the folder itself.
        If fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) AndAlso fullPath.Length > baseDir.Length Then
            Return fullPath
        End If
        Return Nothing
    End Function

    Protected Sub diy_js_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles diy_Js_ok.Click
        Dim target As String = Nothing
        ' ".js" is appended, so the typed name omits the extension. An empty or escaping name
        ' leaves target Nothing and shows the required-fields message. WriteAllText overwrites a
        ' file of the same name.
        If Not Js_name.Text = "" Then target = UserJsPath(Js_name.Text & ".js")
        If Js_name.Text = "" Or Js_code.Text = "" Or target Is Nothing Then
            diy_Js_ts.Text = "有必填项没填，请修正后重试！"
        Else
            File.WriteAllText(target, Js_code.Text, System.Text.Encoding.GetEncoding("UTF-8"))
            Response.Redirect("admin_diyjs.aspx")
        End If
    End Sub

    Protected Sub js_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Js_quantity_delete.Click
        If Not Request.Form("checkbox_diyjs") = "" Then
            ' ASP.NET joins the values of all checked boxes named checkbox_diyjs with commas. Each
            ' part is resolved separately, and parts outside the folder are skipped without a
            ' message.
            For i = 0 To Request.Form("checkbox_diyjs").Split(",").Length - 1
                Dim target As String = UserJsPath(Request.Form("checkbox_diyjs").Split(","c)(i))
                If target IsNot Nothing Then
                    File.Delete(target)
                End If
            Next
        End If
        Response.Redirect("admin_diyjs.aspx")
    End Sub

    Protected Sub update_js_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_Js_ok.Click
        Dim target As String = Nothing
        If Not ubb.query_string("url") = "" Then target = UserJsPath(ubb.query_string("url"))
        If Js_name.Text = "" Or Js_code.Text = "" Or target Is Nothing Then
            diy_Js_ts.Text = "有必填项没填，请修正后重试！"
        Else
            Dim txt As String = Js_code.Text
            File.WriteAllText(target, txt, System.Text.Encoding.GetEncoding("UTF-8"))
            diy_Js_ts.Text = "保存成功！"
        End If
    End Sub

    Protected Sub fileupload_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fileupload_ok.Click
        Dim filen As String
        ' Spaces are stripped before both the extension test and the save path, so "a b.js" is
        ' stored as "ab.js".
        Dim FileName As String = FileUpload_url.FileName.Replace(" ", "")
        filen = Path.GetExtension(FileName)
        Dim filesize As Integer = FileUpload_url.PostedFile.ContentLength
        If filesize > 0 Then
            '检验文件类型
            If filen.ToLower = ".js" AndAlso UserJsPath(FileName) IsNot Nothing Then
                ' The limit is 1,048,576 bytes, compared against the posted content length.
                If filesize > 1024 * 1024 * 1 Then
                    Response.Write("<script>alert('对不起，上传的Js文件不能大于 1 MB');</script>")
                Else
                    '直接使用 SaveAs 方法，并使用服务器映射路径方法，进行保存。
                    FileUpload_url.SaveAs(UserJsPath(FileName))
                    Response.Write("<script>alert('恭喜，用户自定义Js文件上传成功');document.location.href='admin_diyjs.aspx';</script>")
                    ' Ending the response leaves the alert-and-redirect script as the page's final
                    ' output.
                    Response.End()
                End If
            Else
                Response.Write("<script>alert('对不起，上传的不是有效的Js文件！ ');</script>")
            End If
        Else
            Response.Write("<script>alert('请选择正确的Js文件路径后再执行上传操作！');</script>")
        End If
    End Sub

End Class
