Imports System.Data.OleDb

Imports System.Web.SessionState
Imports System.Web

Partial Public Class user_user_email_text
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim email_id As Long
        Long.TryParse(Convert.ToString(ubb.query_string("id")), email_id)

        ubb.sql_execute("update wn_email set email_verify='已读' where email_id=" & email_id)

        ' 数据录入
        email_your_name.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_your_name from wn_email where email_id=" & email_id).rows(0).item("email_your_name")))
        email_my_name.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_my_name from wn_email where email_id=" & email_id).rows(0).item("email_my_name")))
        email_bt.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_bt from wn_email where email_id=" & email_id).rows(0).item("email_bt")))
        email_bts.Text = "<title>" & HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_bt from wn_email where email_id=" & email_id).rows(0).item("email_bt"))) & "</title>"
        email_nr.Text = ubb.tables("select email_nr from wn_email where email_id=" & email_id).rows(0).item("email_nr")
        email_shijian.Text = HttpUtility.HtmlEncode(Convert.ToString(ubb.tables("select email_shijian from wn_email where email_id=" & email_id).rows(0).item("email_shijian")))
    End Sub
End Class
