' Lists, creates, edits, deletes and uploads the .pj files kept in the ../user_aspx folder.
' Page_Load rebuilds a table of each file's name and last write time and binds it to the repeater
' on every request. When the query string carries update=True and a url, it loads that file into
' the editor once, locks the name and swaps the create button for the update button. The create,
' update and delete handlers resolve names through user_aspx_path and skip any that fall outside
' that folder, while uploads keep only the bare file name.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text.RegularExpressions
Imports System.IO

Public Class parrot_admin_diyascx
    Inherits System.Web.UI.Page
    Dim tmptb As New DataTable
    Dim pds As New PagedDataSource
    Public ubb As New functionubb


    Protected WithEvents ascx_name As System.Web.UI.WebControls.TextBox

    Protected WithEvents CheckBox1 As System.Web.UI.WebControls.CheckBox

    Protected WithEvents ascx_code As System.Web.UI.WebControls.TextBox

    Protected WithEvents diy_ascx_ok As System.Web.UI.WebControls.Button

    Protected WithEvents update_ascx_ok As System.Web.UI.WebControls.Button

    Protected WithEvents diy_ascx_ts As System.Web.UI.WebControls.Label

    Protected WithEvents diyascx_data As System.Web.UI.WebControls.Repeater

    Protected WithEvents ascx_quantity_delete As System.Web.UI.WebControls.Button

    Protected WithEvents FileUpload_url As System.Web.UI.WebControls.FileUpload

    Protected WithEvents fileupload_ok As System.Web.UI.WebControls.Button

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.query_string("update") = "True" And ubb.query_string("url") <> "" Then
            ' The IsPostBack test keeps the user's edited text on postback instead of overwriting
            ' it with the file's contents again.
            If IsPostBack = False AndAlso user_aspx_path(ubb.query_string("url")) IsNot Nothing Then
                ascx_code.Text = ubb.request_file("../user_aspx/" & ubb.query_string("url"))
                ascx_name.Text = ubb.query_string("url").Replace(".pj", "")
                ascx_name.ReadOnly = True

                update_ascx_ok.Visible = True
                diy_ascx_ok.Visible = False
            End If
        End If
        ' Columns are added on every request; each request gets a new page object and so an empty
        ' table, so the columns are never added twice.
        tmptb.Columns.Add("ascxename")
        tmptb.Columns.Add("ascxtime")
        Dim filenames() As String = Directory.GetFiles(Server.MapPath("../user_aspx"))
        For f As Integer = 0 To filenames.Length - 1
            Dim row As DataRow = tmptb.NewRow()
            row.ItemArray = New Object() {Path.GetFileName(filenames(f)), File.GetLastWriteTime(filenames(f))}
            tmptb.Rows.Add(row)
        Next
        diyascx_data.DataSource = tmptb
        diyascx_data.DataBind()
    End Sub
    Protected Sub diy_ascx_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles diy_ascx_ok.Click
        If ascx_name.Text = "" Or ascx_code.Text = "" Then
            diy_ascx_ts.Text = "有必填项没填，请修正后重试！"
            Exit Sub
        Else
            Dim content_send As String = ascx_code.Text
            ' Removes every runat="server" regardless of case, so `<asp:Label RUNAT="server" />`
            ' becomes `<asp:Label  />`; spaced or single-quoted forms do not match.
            content_send = Regex.Replace(content_send, "(runat=""server"")", "", RegexOptions.IgnoreCase)

            ' The typed name gets .pj appended, so "menu" becomes user_aspx\menu.pj;
            ' File.WriteAllText replaces any existing file of that name.
            Dim target As String = user_aspx_path(ascx_name.Text & ".pj")
            If target IsNot Nothing Then
                File.WriteAllText(target, content_send, System.Text.Encoding.GetEncoding("UTF-8")) '保存文件
            End If
        End If
        ' Reached after any non-empty submission, whether or not the file was written, so the page
        ' reloads with a fresh list.
        Response.Redirect("admin_diyascx.aspx")
    End Sub

    Private Function user_aspx_path(ByVal name As String) As String
        ' The base folder always ends in a separator, so a sibling folder such as user_aspx2
        ' cannot pass the prefix test below.
        Dim baseDir As String = Path.GetFullPath(Server.MapPath("../user_aspx")).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(Path.Combine(baseDir, name.Replace("/"c, Path.DirectorySeparatorChar)))
        ' GetFullPath collapses ".." first, so "../web.config" resolves beside the folder, fails
        ' this test and yields Nothing.
        If Not fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Return fullPath
    End Function
    Protected Sub ascx_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ascx_quantity_delete.Click
        If Request.Form("checkbox_diyascx") <> "" Then
            ' Checkboxes sharing the name checkbox_diyascx post their values joined by commas, so
            ' "a.pj,b.pj" deletes two files.
            For i As Integer = 0 To Request.Form("checkbox_diyascx").Split(","c).Length - 1
                Dim target As String = user_aspx_path(Request.Form("checkbox_diyascx").Split(","c)(i))
                If target IsNot Nothing Then File.Delete(target)
            Next
        End If
        Response.Redirect("admin_diyascx.aspx")
    End Sub
    Protected Sub update_ascx_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_ascx_ok.Click
        If ascx_name.Text = "" Or ascx_code.Text = "" Then
            diy_ascx_ts.Text = "有必填项没填，请修正后重试！"
            Exit Sub
        End If
        Dim content_send As String = ascx_code.Text
        content_send = Regex.Replace(content_send, "(runat=""server"")", "", RegexOptions.IgnoreCase)

        ' The target comes from the url in the query string, not from the read-only name box.
        Dim target As String = user_aspx_path(ubb.query_string("url"))
        ' A path outside the folder ends the handler without writing anything or setting a
        ' message.
        If target Is Nothing Then Exit Sub
        File.WriteAllText(target, content_send, System.Text.Encoding.GetEncoding("UTF-8")) '保存文件
        diy_ascx_ts.Text = "保存成功！"
    End Sub

    Protected Sub fileupload_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fileupload_ok.Click
        ' Spaces are stripped and any directory part dropped, so "my menu.pj" is saved as
        ' mymenu.pj.
        Dim newfilename As String = Path.GetFileName(FileUpload_url.FileName.Replace(" ", ""))
        Dim documentExtension As String = Path.GetExtension(newfilename)
        Dim contentLength As Integer = FileUpload_url.PostedFile.ContentLength
        If contentLength > 0 Then
            ' The extension test ignores case, so .PJ is accepted too.
            If documentExtension.ToLower() = ".pj" Then
                If contentLength > 1048576 Then
                    Response.Write("<script>alert('对不起，上传的用户控件文件不能大于 1 MB');</script>")
                Else
                    FileUpload_url.SaveAs(Server.MapPath("../user_aspx/" & newfilename))
                    Response.Write("<script>alert('恭喜，用户自定义控件文件上传成功');document.location.href='admin_diyascx.aspx';</script>")
                    ' Ending the response here keeps the rest of the page from rendering, so the
                    ' script's redirect runs after the alert.
                    Response.End()
                End If
            Else
                Response.Write("<script>alert('对不起，上传的不是有效的用户控件文件！ ');</script>")
            End If
        Else
            Response.Write("<script>alert('请选择正确的用户控件文件路径后再执行上传操作！');</script>")
        End If
    End Sub
End Class
