Imports System.Web.SessionState
Imports System.Data.SqlClient


Partial Public Class parrot_admin_Customerserver_add
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public ubb As New functionubb
    ''' <summary>
    ''' Read once when the page object is built and stored as info_ip for the insert.
    ''' </summary>
    Dim customer_ip As String = ubb.query_string("customer_name")

    Protected Sub button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles button1.Click

        ' Without a non-empty customer_name, clicks do nothing and show no message.
        If ubb.query_string("customer_name") <> "" Then
            If TextBox1.Text = "" Then
                Label1.Text = "短信内容不能为空，请修正后重试！"
                Exit Sub
            End If
            ' Paragraph tags are stripped before ubb.nbb, and quotes are doubled so values stay
            ' inside their SQL literals.
            ubb.sql_execute("insert into wn_Customer_text(info_name,info_ip,info_text)values('<span style=""color:#006600;"">在线客服</span>'" & "," & "'" & customer_ip.Replace("'", "''") & "','" & ubb.nbb(TextBox1.Text.Replace("<p>", "").Replace("</p>", "")).Replace("'", "''") & "')")
            ' Clearing the box stops the same text being inserted again on the next click.
            TextBox1.Text = ""

        End If


    End Sub

End Class
