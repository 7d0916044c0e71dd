' Handles a chat message posted from the form. If the text box is empty, it shows an error;
' otherwise it builds one SQL string of inserts plus an update, joined by the ▓ character, passes
' it to ubb.sql_execute, and may then email the message. The sender starts as the value from
' ubb.truthip and is replaced by the decoded session user name when ubb reports a login.
Option Explicit On
Imports System.Text.RegularExpressions
Public Class web_aspx_web_Customerserver_add
    Inherits System.Web.UI.Page
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents button1 As System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Public ubb As New functionubb
    ''' <summary>
    ''' This initializer runs when the page object is built, so each request starts from this value
    ''' before the click handler may overwrite it.
    ''' </summary>
    Dim customer_ip As String = ubb.truthip()
    Dim sql_commandtext As String

    ''' <summary>
    ''' Nothing and DBNull become an empty string, and each single quote is doubled so the value
    ''' fits inside a quoted SQL literal, e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then
            Return ""
        End If
        Return CStr(value).Replace("'", "''")
    End Function

    Protected Sub button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles button1.Click
        If TextBox1.Text = "" Then
            Label1.Text = "短信内容不能为空，请修正后重试！"
        Else
            '先根据登陆状态确定发信人是谁
            If ubb.user_login_boolean Then
                customer_ip = Server.UrlDecode(Session("user_name"))
            End If
            sql_commandtext = "insert into wn_Customer_text(info_name,info_ip,info_text)values('<span style=""color:#003399;"">我</span>','" + _
                SqlText(customer_ip) + "','" & SqlText(ubb.nbb(TextBox1.Text.Replace("<p>", "").Replace("</p>", ""))) & "')"
            If ubb.xml_tables("web_config.xml", "pz_Customer_auto") = "True" Then
                Dim auto_tebles As Data.DataTable
                Dim i As Integer
                auto_tebles = ubb.tables("select auto_key,auto_txt from wn_Customer_auto")
                For i = 0 To auto_tebles.Rows.Count - 1
                    ' Each auto_key is used as a case-insensitive regex pattern against the raw
                    ' text, and Exit For means only the first matching row adds a reply.
                    If Regex.Matches(TextBox1.Text, auto_tebles.Rows(i).Item("auto_key"), RegexOptions.IgnoreCase).Count > 0 Then
                        sql_commandtext = sql_commandtext & "▓" + "insert into wn_Customer_text(info_name,info_ip,info_text)values('<span style=""color:#006600;"">智能客服助理</span>','" + _
                            SqlText(customer_ip) + "','" & SqlText(auto_tebles.Rows(i).Item("auto_txt")) & "')"
                        Exit For
                    End If
                Next
            End If
            ' Because customer_ip may now hold a user name, cust_ip is matched against that name
            ' for logged-in senders.
            sql_commandtext = sql_commandtext + "▓update wn_Customer_online set cust_lastpublishtime='" & Now & "',cust_information_form='True' where cust_ip='" + SqlText(customer_ip) + "'"
            ubb.sql_execute(sql_commandtext)

            '通知客服
            If ubb.xml_tables("web_config.xml", "pz_mailonlinetalk") = "True" Then
                Dim mytitle, mytxt As String
                mytitle = "重要！游客（" + customer_ip + "） 在 http://" + Request.Url.Authority + " 以在线交谈方式发来的信息，请注意查收！"""
                mytxt = ubb.nbb(TextBox1.Text.Replace("<p>", "").Replace("</p>", ""))
                ubb.email_form(ubb.xml_tables("web_config.xml", "pz_mailurl"), mytitle, mytxt)
            End If
            ' Clearing the box after sending keeps the same message from being posted again.
            TextBox1.Text = ""
        End If
    End Sub
End Class
