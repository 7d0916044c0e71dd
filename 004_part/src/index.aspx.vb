Imports Functions

Partial Public Class user_index
    Inherits System.Web.UI.Page
    Public ubb As New functionubb()
    Public user_Spread_url As String
    Public user_id_string As String
    Public user_spread_ip_count As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not ubb.user_login_boolean() Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            ' Ending the response here keeps anonymous visitors from reaching the lookups below,
            ' which need a session user name.
            Response.End()
        End If
        '获取用户推广地址
        user_Spread_url = "http://" & Request.Url.Authority & ubb.url() & "?Spread_id="
        ' The session name is URL-decoded and its single quotes are doubled before embedding;
        ' rows(0) expects exactly one matching user.
        user_id_string = ubb.tables("select * from wn_user where user_uid='" & Replace(Server.UrlDecode(CStr(Session("user_name"))), "'", "''") & "'").rows(0).item("user_id")
        '获取用户推广总人数
        user_spread_ip_count = ubb.scalar("select count(*) from wn_user_spread where s_uid=" & user_id_string)
    End Sub
End Class
