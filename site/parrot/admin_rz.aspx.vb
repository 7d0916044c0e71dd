' Log page of the admin menu (missing page, pages.md §2): lists the points log wn_user_scoring, newest first.
Public Class parrot_admin_rz
    Inherits System.Web.UI.Page
    Protected WithEvents rz_data As Repeater
    Protected WithEvents web_page As Label
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim page_size As String = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        Dim page_ye As String = ubb.query_string("page_ye")
        If page_ye <> "" Then page_ye = CLng(Val(page_ye)).ToString()
        rz_data.DataSource = ubb.tables(ubb.sql_page(page_size, "s_id,s_uid,s_control_scoring,s_explain,s_time", "wn_user_scoring", "s_id", page_ye, "", "order by s_id desc", 1))
        rz_data.DataBind()
        Dim count As Integer = ubb.scalar("select count(*) from wn_user_scoring")
        web_page.Text = ubb.web_page(count, (count + page_size - 1) \ page_size)
    End Sub
End Class
