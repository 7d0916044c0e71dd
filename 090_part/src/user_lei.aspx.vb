' Admin page for member categories: every load binds the whole wn_user_lei table to the user_lei
' grid, and a delete_user_lei=delete query string removes one category. The add button checks the
' input, inserts a row, copies the chosen icon into user_leiimg under the new row's id, then
' reruns Page_Load to rebind the grid.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class parrot_admin_user_lei
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Dim sql_commandtext, image_name As String
    Public r1 As New Random
    Protected Sub user_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles user_lei_ok.Click
        If user_lei_name.Text = "" Or user_lei_jiage.Text = "" Or user_lei_grade.Text = "" Or user_lei_image.Text = "" Then
            user_lei_ts.Text = "有必填项未填，请修正后重试"
        Else
            ' Checked before the insert, so a bad path leaves no new row without an icon.
            If File.Exists(Server.MapPath(user_lei_image.Text)) = False Then
                user_lei_ts.Text = "会员类别标识图标文件路径有误，请修正后重试！"
                Exit Sub
            End If
            Dim grade_value As Double
            ' Invariant culture means "2.5" passes on any server locale, while "abc" stops here.
            If Not Double.TryParse(user_lei_grade.Text, NumberStyles.Float, CultureInfo.InvariantCulture, grade_value) Then
                user_lei_ts.Text = "会员类别等级必须为数字，请修正后重试！"
                Exit Sub
            End If
            ubb.sql_execute("insert into wn_user_lei(user_lei_name,user_lei_jiage,user_lei_grade,user_lei_grade_True)values('" & ubb.nbb(user_lei_name.Text) & "','" & ubb.nbb(user_lei_jiage.Text) & "'," & ubb.nbb(user_lei_grade.Text) & ",'" & user_lei_grade_true.Checked & "')")
            ' The identity of the row just inserted names the icon copy; for example, id 7 gives
            ' user_leiimg/7.gif, and the copy overwrites any existing file.
            image_name = ubb.scalar("select @@IDENTITY AS 'user_lei_id'")
            File.Copy(Server.MapPath(user_lei_image.Text), Server.MapPath("user_leiimg/" & image_name & ".gif"), True)
            user_lei_ts.Text = "会员类别添加成功"
            ' Page_Load already bound the grid before this click handler ran, so it is called
            ' again to show the new row.
            Page_Load(sender, e)
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim ds As New DataTable
        ds = ubb.tables("select * from wn_user_lei order by user_lei_id asc")
        user_lei.DataSource = ds
        user_lei.DataBind()
        If Request.QueryString("delete_user_lei") = "delete" Then
            ' Values such as "01" pass this text check and are caught after parsing below.
            If ubb.query_string("delete_user_lei_id") = "1" Then
                Response.Write("<script>alert('对不起，你不能删除系统默认分类');history.back();</script>"): Response.End()
            Else
                Dim delete_id As Integer
                If Not Integer.TryParse(ubb.query_string("delete_user_lei_id"), delete_id) Then
                    Response.Write("<script>alert('参数有误');history.back();</script>")
                    Response.End()
                    Exit Sub
                End If
                If delete_id = 1 Then
                    Response.Write("<script>alert('对不起，你不能删除系统默认分类');history.back();</script>"): Response.End()
                    Exit Sub
                End If
                ' Users in the deleted category are moved to category 1 first, so none keep a
                ' removed id; both statements go to one sql_execute call, joined by the separator
                ' character.
                sql_commandtext = "update wn_user set user_lei='1' where user_lei='" & delete_id & "'"
                sql_commandtext &= "▓delete from wn_user_lei where user_lei_id=" & delete_id
                ubb.sql_execute(sql_commandtext)
                ' Uses the same id-based name as the add handler, so deleting id 7 removes
                ' user_leiimg/7.gif.
                File.Delete(Server.MapPath("user_leiimg/" & delete_id & ".gif"))
                Response.Write("<script>alert('你已成功删除一个会员分类');document.location.href='admin_user_lei.aspx';</script>")
                Response.End()
            End If
        End If
    End Sub
End Class
