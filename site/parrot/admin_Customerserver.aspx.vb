' Operator chat console (missing page, pages.md §2): visitors online, one visitor's messages, reply frame (admin_Customerserver_add.aspx).
Public Class parrot_admin_Customerserver
    Inherits System.Web.UI.Page
    Protected WithEvents online_data As Repeater
    Protected WithEvents text_data As Repeater
    Public ubb As New functionubb
    Public customer_name As String
    Private Function query(ByVal sql As String) As DataTable
        Dim conn = ubb.system_conn(), cmd = ubb.system_cmd()
        cmd.Connection = conn
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@ip", customer_name)
        query = New DataTable
        conn.Open()
        If sql.StartsWith("select") Then query.Load(cmd.ExecuteReader()) Else cmd.ExecuteNonQuery()
        conn.Close()
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        customer_name = Request.QueryString("customer_name")
        If customer_name <> "" Then
            ' Reading a visitor's messages clears their new-message flag.
            query("update wn_Customer_online set cust_information_form='False' where cust_ip=@ip")
            text_data.DataSource = query("select info_name,info_ip,info_text,info_time from wn_Customer_text where info_ip=@ip order by info_id asc")
            text_data.DataBind()
        End If
        online_data.DataSource = ubb.tables("select cust_ip,cust_online,cust_lastpublishtime,cust_information_form from wn_Customer_online order by cust_lastpublishtime desc")
        online_data.DataBind()
    End Sub
End Class
