Imports namespace_functionubb

Partial Class web_aspx_web_Customerserver
    Inherits System.Web.UI.Page
    Public ubb As New functionubb '调用函数集
    ''' <summary>
    ''' Page_Load may replace this with the session user name before any query uses it.
    ''' </summary>
    Dim customer_ip As String = ubb.truthip '访客IP
    Dim sql_commandtext As String
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.user_login_boolean Then customer_ip = Server.UrlDecode(Session("user_name")) '如果是登录用户并登录了，则IP为用户名
        ' Doubling single quotes keeps the key inside the SQL literal: O'Neil becomes O''Neil.
        Dim safe_ip As String = Replace(customer_ip, "'", "''")
        ' CustomerClose only marks the row offline; other requests insert or reactivate it.
        If ubb.query_string("category") = "CustomerClose" Then
            sql_commandtext = "update wn_Customer_online set cust_online='False' where cust_ip='" & safe_ip & "'"
        Else
            ' A zero count means no row for this key, so one is inserted with the current time.
            If ubb.scalar("select count(*) from wn_Customer_online where cust_ip='" & safe_ip & "'") = 0 Then
                sql_commandtext = "insert into wn_Customer_online(cust_ip,cust_online,cust_lastpublishtime)values('" & safe_ip & "','True','" & Now() & "')"
            Else
                sql_commandtext = "update wn_Customer_online set cust_online='True' where cust_ip='" & safe_ip & "'"
            End If
        End If
        ubb.sql_execute(sql_commandtext)
    End Sub
End Class
