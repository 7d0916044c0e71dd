Imports System.Data
Partial Class b2b_parrot_admin_peizhi_zhifu
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Public ubb As New functionubb
    Protected Sub up_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_ok.Click
        ' The update has no WHERE clause, so every row of wn_pz receives these three values, each
        ' passed through ubb.nbb first.
        ubb.sql_execute("update wn_pz set pz_tb_name='" & ubb.nbb(pz_tb_name.Text) & "',pz_tb_mima='" & ubb.nbb(pz_tb_mima.Text) & "',pz_tb_id='" & ubb.nbb(pz_tb_id.Text) & "'")
        pz_ts.Text = "修改成功"
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Filling the boxes only on first load keeps posted edits from being overwritten before
        ' up_ok_Click reads them.
        If Not Page.IsPostBack Then
            Dim dt As New DataTable
            dt = ubb.tables("select pz_tb_name,pz_tb_mima,pz_tb_id from wn_pz")
            ' Only row 0 is read, so an empty wn_pz throws here.
            pz_tb_name.Text = ubb.fnbb(dt.Rows(0).Item("pz_tb_name"))
            pz_tb_mima.Text = ubb.fnbb(dt.Rows(0).Item("pz_tb_mima"))
            pz_tb_id.Text = ubb.fnbb(dt.Rows(0).Item("pz_tb_id"))
            dt.Dispose()
        End If
    End Sub
End Class
