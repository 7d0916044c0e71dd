Imports System.Data

''' <summary>
''' Lists, adds and deletes notepad entries for the user whose id comes from the user_id query
''' parameter.
''' </summary>
Public Class parrot_admin_user_notepad
    Inherits System.Web.UI.Page
    Protected WithEvents user_notepad_time As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents user_notepad_text As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents pl_hf_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents user_notepad_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Public ubb As New functionubb
    ''' <summary>
    ''' That user's entries, newest first by user_notepad_id, reloaded on every request.
    ''' </summary>
    Public user_notepad_tb As DataTable
    Protected Sub pl_hf_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pl_hf_ok.Click
        ' If either field is empty, a message is shown and nothing is inserted.
        If user_notepad_time.Text = "" Or user_notepad_text.Text = "" Then
            user_notepad_ts.Text = "时间和内容都是必填项,请填写完整后再提交"
            Exit Sub
        End If
        ' Single quotes in the uid and time are doubled, and the text passes through ubb.nbb.
        ubb.sql_execute("insert into wn_user_notepad(user_notepad_uid,user_notepad_time,user_notepad_text)values('" & ubb.query_string("user_id").Replace("'", "''") & "','" & user_notepad_time.Text.Replace("'", "''") & "','" & ubb.nbb(user_notepad_text.Text) & "')")
        user_notepad_ts.Text = "备忘录添加成功"
        ' Running Page_Load again reloads user_notepad_tb, so the new entry shows in this same
        ' response.
        Page_Load(sender, e)
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Val turns a missing or non-numeric user_id into 0.
        user_notepad_tb = ubb.tables("select * from wn_user_notepad where user_notepad_uid=" & Val(ubb.query_string("user_id")) & " order by user_notepad_id desc")
        If Not IsPostBack Then
            ' Today's date is prefilled only on the first request, so a posted value is kept.
            user_notepad_time.Text = Date.Now.ToString("yyyy-MM-dd")
        End If
        ' The redirect keeps only user_id, so refreshing the page doesn't repeat the delete.
        If ubb.query_string("delete_notdpad") = "True" And ubb.query_string("notdpad_id") <> "" Then
            ubb.sql_execute("delete from wn_user_notepad where user_notepad_id=" & Val(ubb.query_string("notdpad_id")))
            Response.Redirect("admin_user_notepad.aspx?user_id=" & ubb.query_string("user_id"))
        End If
    End Sub
End Class
