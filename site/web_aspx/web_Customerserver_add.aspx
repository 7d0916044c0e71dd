<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_Customerserver_add" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>在线交谈</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/button.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/textbox.css" rel="stylesheet" type="text/css" />
    <script type="text/javascript">setInterval(function () { if (document.getElementById("TextBox1").value == "") location.href = "web_Customerserver_add.aspx"; }, 15000);</script>
</head>
<body>
    <form id="form1" runat="server">
    <div style="height:300px;overflow:auto;border:1px solid #ccc;padding:5px" class="string_12">
    <%  Dim who As String = If(ubb.user_login_boolean(), Server.UrlDecode(Session("user_name")), ubb.truthip())
        Dim cmd As New Data.SqlClient.SqlCommand("select top 30 info_name,info_text,info_time from wn_Customer_text where info_ip=@who order by info_id desc", ubb.system_conn())
        cmd.Parameters.AddWithValue("@who", who)
        Dim talk As New Data.DataTable
        Call New Data.SqlClient.SqlDataAdapter(cmd).Fill(talk)
        For i As Integer = talk.Rows.Count - 1 To 0 Step -1 %>
        <div><%=talk.Rows(i)("info_name")%> <span class="string_12_999999"><%=talk.Rows(i)("info_time")%></span><br /><%=talk.Rows(i)("info_text")%></div>
    <%  Next %>
    </div>
    <asp:TextBox ID="TextBox1" runat="server" TextMode="MultiLine" Rows="3" Width="98%"></asp:TextBox><br />
    <asp:Button ID="button1" runat="server" Text="发送" />
    <asp:Label ID="Label1" runat="server" ForeColor="Red"></asp:Label>
    </form>
</body>
</html>
