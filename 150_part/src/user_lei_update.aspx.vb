Imports System.IO

Partial Class parrot_admin_user_lei_update
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    ''' <summary>
    ''' Checks the form, writes the edited fields to the row picked by the user_lei_id query value,
    ''' then copies the chosen image to that id's fixed gif path.
    ''' </summary>
    Protected Sub up_user_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_user_lei_ok.Click
        ' If any required box is empty, it stops here with a message and nothing is written.
        If up_user_lei_name.Text = "" Or up_user_lei_jiage.Text = "" Or up_user_lei_grade.Text = "" Or up_user_lei_image.Text = "" Then
            up_user_lei_ts.Text = "有必填项未填，请修正后重试"
            Exit Sub
        End If
        ' The path is checked before the update, so a bad path leaves the row unchanged.
        If File.Exists(Server.MapPath(up_user_lei_image.Text)) = False Then
            up_user_lei_ts.Text = "会员类别标识图标文件路径有误，请修正后重试！"
            Exit Sub
        End If
        ' Val turns a non-numeric id into 0.
        ubb.sql_execute("update wn_user_lei set user_lei_name='" & ubb.nbb(up_user_lei_name.Text) & "',user_lei_jiage='" & Replace(up_user_lei_jiage.Text, "'", "''") & "',user_lei_grade='" & Replace(up_user_lei_grade.Text, "'", "''") & "',user_lei_grade_True='" & up_user_lei_grade_true.Checked & "' where user_lei_id=" & Val(ubb.query_string("user_lei_id")))
        ''文件复制
        Dim lei_img As String = "user_leiimg/" & CStr(Val(ubb.query_string("user_lei_id"))) & ".gif"
        ' For id 5 the target is user_leiimg/5.gif; if the box already holds that path, the copy
        ' is skipped, since it would copy the file onto itself.
        If up_user_lei_image.Text = lei_img Then
        Else
            ' With the overwrite flag true, any existing gif is replaced.
            File.Copy(Server.MapPath(up_user_lei_image.Text), Server.MapPath(lei_img), True)
        End If
        up_user_lei_ts.Text = "修改成功"
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim g As New DataTable
        ' Rows(0) assumes the id matches a row.
        g = ubb.tables("select user_lei_name,user_lei_jiage,user_lei_grade,user_lei_grade_True from wn_user_lei where user_lei_id=" & Val(ubb.query_string("user_lei_id")))
        ' On postback this is skipped, so the user's edits are not overwritten before the click
        ' handler reads them.
        If IsPostBack = False Then
            up_user_lei_name.Text = ubb.fnbb(CStr(g.Rows(0).Item("user_lei_name")))
            up_user_lei_jiage.Text = CStr(g.Rows(0).Item("user_lei_jiage"))
            up_user_lei_grade.Text = CStr(g.Rows(0).Item("user_lei_grade"))
            up_user_lei_grade_true.Checked = CBool(g.Rows(0).Item("user_lei_grade_True"))
            up_user_lei_image.Text = "user_leiimg/" & CStr(Val(ubb.query_string("user_lei_id"))) & ".gif"
        End If
    End Sub
End Class
