Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Partial Public Class parrot_admin_news_gather_replace
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the first request loads the stored value, so a postback keeps the user's edits in
        ' the text box for the click handler to save.
        If Not IsPostBack Then
            ' Reading rows(0) throws if wn_pz has no rows.
            pz_gatherreplace.Text = ubb.tables("select top 1 pz_gatherreplace from wn_pz").rows(0).item("pz_gatherreplace")
        End If
    End Sub

    Protected Sub gather_replace_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gather_replace_ok.Click
        ' With no WHERE clause, this overwrites pz_gatherreplace in every wn_pz row.
        ubb.sql_execute("update wn_pz set pz_gatherreplace='" & ubb.nbb(pz_gatherreplace.Text) & "'")
        gather_replace_ts.Text = "词库更新成功"
    End Sub
End Class
