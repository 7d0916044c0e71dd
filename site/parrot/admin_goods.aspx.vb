' Member goods catalogue of the admin menu (missing page, pages.md §2): adds wn_goods rows to the unissued pool.
Public Class parrot_admin_goods
    Inherits System.Web.UI.Page
    Protected WithEvents g_name, g_img_url, g_quantity, g_use_fw, g_effective_time As TextBox
    Protected WithEvents g_site, g_manner, g_equation As DropDownList
    Protected WithEvents g_add_ok As Button
    Protected WithEvents g_add_ts As Label
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
    End Sub
    Protected Sub g_add_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_add_ok.Click
        Dim quantity, use_fw As Double, effective_time As Date
        If g_name.Text = "" Or Not Double.TryParse(g_quantity.Text, quantity) Or Not Double.TryParse(g_use_fw.Text, use_fw) Or Not Date.TryParse(g_effective_time.Text, effective_time) Then
            g_add_ts.Text = "物品名称、数值、使用门槛、有效时间必须正确填写，请修正后重试"
            Exit Sub
        End If
        Using cn As SqlClient.SqlConnection = ubb.system_conn(), cmd As New SqlClient.SqlCommand("insert into wn_goods(g_name,g_img_url,g_site,g_manner,g_equation,g_quantity,g_effective_time,g_use_fw,g_user_id,g_outuser_time,g_effective)values(@name,@img,@site,@manner,@equation,@quantity,@time,@fw,'未发放','未发放','有效')", cn)
            cmd.Parameters.AddWithValue("@name", g_name.Text)
            cmd.Parameters.AddWithValue("@img", g_img_url.Text)
            cmd.Parameters.AddWithValue("@site", g_site.SelectedValue)
            cmd.Parameters.AddWithValue("@manner", g_manner.SelectedValue)
            cmd.Parameters.AddWithValue("@equation", g_equation.SelectedValue)
            cmd.Parameters.AddWithValue("@quantity", quantity)
            cmd.Parameters.AddWithValue("@time", effective_time)
            cmd.Parameters.AddWithValue("@fw", use_fw)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        g_add_ts.Text = "物品已加入未发放物品库"
    End Sub
End Class
