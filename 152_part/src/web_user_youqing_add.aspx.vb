Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class web_aspx_web_user_youqing_add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper used for both the duplicate lookup and the insert in the click handler below.
    ''' </summary>
    Public ubb As New functionubb
    Protected Sub youqing_url_ok_Click(sender As Object, e As EventArgs) Handles youqing_url_ok.Click
        ' Each failed check writes one message and returns, so only the first problem shows; text
        ' made only of spaces is not empty and passes.
        If youqing_url_name.Text = "" Then
            youqing_url_ts.Text = "请填写网站名称"
            Return
        End If
        If youqing_url_com.Text = "" Then
            youqing_url_ts.Text = "请填写网站域名"
            Return
        End If
        ' Single quotes are doubled so the domain fits inside the SQL literal; any existing row
        ' with the same yq_dz stops the insert.
        If ubb.tables("select * from wn_yq where yq_dz='" & Replace(youqing_url_com.Text, "'", "''") & "'").rows.count > 0 Then
            youqing_url_ts.Text = "域名已存在请不要重复提交"
            Return
        End If
        ubb.sql_execute("insert into wn_yq(yq_dz,yq_name)values('" & ubb.nbb(youqing_url_com.Text) & "','" & ubb.nbb(youqing_url_name.Text) & "')")
        youqing_url_ts.Text = "提交成功，待管理员审核"
    End Sub
End Class
