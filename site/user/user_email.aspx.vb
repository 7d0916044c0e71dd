' Member's site letters (missing page): inbox, or outbox with ?box=out; user_email_text.aspx reads one, user_add_email.aspx sends.
Imports System.Data.SqlClient

Public Class user_user_email
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected WithEvents email_list As Repeater

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
        Dim sql As String = "select email_id,email_my_name,email_your_name,email_bt,email_verify,email_shijian from wn_email where "
        sql &= If(ubb.query_string("box") = "out", "email_my_name=@u and email_name='True'", "email_your_name=@u and email_name='False'") & " order by email_id desc"
        Dim da As New SqlDataAdapter(sql, CType(ubb.system_conn(), SqlConnection))
        da.SelectCommand.Parameters.AddWithValue("@u", Server.UrlDecode(Session("user_name")))
        Dim dt As New DataTable
        da.Fill(dt)
        email_list.DataSource = dt
        email_list.DataBind()
    End Sub
End Class
