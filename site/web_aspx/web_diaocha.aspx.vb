' Site survey vote (missing page, the templates' [!--check--] iframe): title wn_pz.pz_dc, options wn_dc; a vote adds 1 to dc_jg.
Public Class web_aspx_web_diaocha
    Inherits System.Web.UI.Page
    Protected WithEvents dc_list As RadioButtonList
    Protected WithEvents dc_ok As Button
    Protected WithEvents dc_ts As Label
    Public ubb As New functionubb
    Public dc_title As String
    Public dc_tb As DataTable

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        dc_title = ubb.tables("select pz_dc from wn_pz").Rows(0)("pz_dc")
        dc_tb = ubb.tables("select dc_id,dc_bt,dc_jg from wn_dc order by dc_id")
        If Not IsPostBack Then
            dc_list.DataSource = dc_tb
            dc_list.DataTextField = "dc_bt"
            dc_list.DataValueField = "dc_id"
            dc_list.DataBind()
        End If
    End Sub

    Protected Sub dc_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dc_ok.Click
        If dc_list.SelectedValue = "" Then
            dc_ts.Text = "请选择要投票的项"
        Else
            Using cn As SqlClient.SqlConnection = ubb.system_conn(), cmd As New SqlClient.SqlCommand("update wn_dc set dc_jg=dc_jg+1 where dc_id=@id", cn)
                cmd.Parameters.AddWithValue("@id", CInt(dc_list.SelectedValue))
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
            dc_tb = ubb.tables("select dc_id,dc_bt,dc_jg from wn_dc order by dc_id")
            dc_ts.Text = "谢谢你的参与"
        End If
    End Sub
End Class
