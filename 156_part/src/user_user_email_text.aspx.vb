Imports System.Data.OleDb

Imports System.Web.SessionState
Imports System.Web

Partial Public Class user_user_email_text
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    ''' <summary>
    ''' Helper instance that this page uses for query-string access, the login check, the database
    ''' connection and SQL execution.
    ''' </summary>
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim email_id As Long
        ' A missing or non-numeric id leaves email_id at 0, so the ownership query below decides
        ' whether the page goes on.
        Long.TryParse(Convert.ToString(ubb.query_string("id")), email_id)
        ' The login check runs before any database access, and Response.End stops the page so
        ' nothing below it runs.
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
        ' Only the member's own copy: a received letter, or one in the member's outbox.
        Dim own_email As New SqlClient.SqlDataAdapter("select email_id from wn_email where email_id=@id and ((email_your_name=@u and email_name='False') or (email_my_name=@u and email_name='True'))", CType(ubb.system_conn(), SqlClient.SqlConnection))
        own_email.SelectCommand.Parameters.AddWithValue("@id", email_id)
        ' The session user name is URL-decoded before it is compared with the name columns.
        own_email.SelectCommand.Parameters.AddWithValue("@u", Server.UrlDecode(Session("user_name")))
        ' Fill returns the number of rows read, so zero means the letter is not the member's own
        ' copy or does not exist.
        If own_email.Fill(New DataTable) = 0 Then
            Response.Write("<script>alert('注意：请不要越权使用本系统');document.location.href='user_email.aspx';</script>")
            Response.End()
        End If

        ' The letter is marked as read on every view, whether it is a received copy or an outbox
        ' copy.
        ubb.sql_execute("update wn_email set email_verify='已读' where email_id=" & email_id)

        ' 数据录入
        email_your_name.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_your_name from wn_email where email_id=" & email_id).rows(0).item("email_your_name")))
        email_my_name.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_my_name from wn_email where email_id=" & email_id).rows(0).item("email_my_name")))
        email_bt.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_bt from wn_email where email_id=" & email_id).rows(0).item("email_bt")))
        ' The subject is wrapped in a title element so it becomes the page title.
        email_bts.Text = "<title>" & HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_bt from wn_email where email_id=" & email_id).rows(0).item("email_bt"))) & "</title>"
        email_nr.Text = ubb.tables("select email_nr from wn_email where email_id=" & email_id).rows(0).item("email_nr")
        ' Each field comes from its own query on the same id, and rows(0) relies on the row
        ' confirmed at the ownership check.
        email_shijian.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_shijian from wn_email where email_id=" & email_id).rows(0).item("email_shijian")))
    End Sub
End Class
