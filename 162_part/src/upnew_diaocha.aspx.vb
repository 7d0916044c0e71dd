' Admin page that adds and edits options in the wn_new_dc table through two forms. On the first
' request with admin_url "up_new_dc", Page_Load fills the edit box with the stored wn_dc_bt for
' the id parameter. The add button inserts a new row under the fid parameter. The update button
' writes the edited text back to the row for id.
Imports Microsoft.VisualBasic

Public Class parrot_admin_upnew_diaocha
    Inherits System.Web.UI.Page

    Protected WithEvents add_wn_dc_bt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents add_wn_dc_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents add_wn_dc_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents up_wn_dc_bt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_wn_dc_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents up_wn_dc_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb

    Protected Sub add_wn_dc_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles add_wn_dc_ok.Click
        If add_wn_dc_bt.Text = "" Then
            add_wn_dc_ts.Text = "选项名不能为空，请修正后重试"
            Exit Sub
        End If
        Dim fid As Long
        ' If fid is missing or not numeric, TryParse leaves it at 0; for example, fid=abc inserts
        ' the row with fid 0.
        Long.TryParse(ubb.query_string("fid"), fid)
        ubb.sql_execute("insert into wn_new_dc(wn_dc_fid,wn_dc_bt)values(" & fid & ",'" & ubb.nbb(add_wn_dc_bt.Text) & "')")
        add_wn_dc_ts.Text = "恭喜你 成功添加一项新选项，你可以继续添加"
        ' Clearing the box lets the next option be typed without resubmitting the same text.
        add_wn_dc_bt.Text = ""
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.query_string("admin_url") = "up_new_dc" Then
            ' Loading only on the first request keeps a postback from overwriting the user's edit
            ' before up_wn_dc_ok_Click reads it.
            If IsPostBack = False Then
                Dim id As Long
                Long.TryParse(ubb.query_string("id"), id)
                ' A row with this id must exist, because an empty result makes rows(0) throw.
                up_wn_dc_bt.Text = ubb.fnbb(ubb.tables("select wn_dc_bt from wn_new_dc where wn_dc_id=" & id).rows(0).item("wn_dc_bt"))

            End If
        End If
    End Sub

    Protected Sub up_wn_dc_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_wn_dc_ok.Click
        If up_wn_dc_bt.Text = "" Then
            up_wn_dc_ts.Text = "选项名不能为空，请修正后重试"
            Exit Sub
        End If
        Dim id As Long
        ' This reads the same id parameter that Page_Load used to fill the box, so the edit goes
        ' back to that row.
        Long.TryParse(ubb.query_string("id"), id)
        ubb.sql_execute("update wn_new_dc set wn_dc_bt='" & ubb.nbb(up_wn_dc_bt.Text) & "' where wn_dc_id=" & id)
        up_wn_dc_ts.Text = "修改成功"
    End Sub
End Class
