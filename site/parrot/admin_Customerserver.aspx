<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_Customerserver" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>在线交谈管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>在线交谈管理 <a href="admin_Customerserver.aspx?customer_name=<%= Server.UrlEncode(customer_name) %>">刷新</a></td></tr></table>
    <table width="100%"><tr><td width="32%" valign="top">
        <table class="admintable" width="100%">
            <tr><th height="25">访客</th><th>最后发言</th></tr>
            <asp:Repeater ID="online_data" runat="server"><ItemTemplate>
            <tr><td height="22"><a href="admin_Customerserver.aspx?customer_name=<%# Server.UrlEncode(Eval("cust_ip")) %>"><%# Server.HtmlEncode(Eval("cust_ip")) %></a><%# IIf(Eval("cust_information_form"), " <span class=""hongse12"">新</span>", "") %><%# IIf(Eval("cust_online"), "", " <span class=""huise12"">离开</span>") %></td>
                <td class="huise12"><%# Eval("cust_lastpublishtime") %></td></tr>
            </ItemTemplate></asp:Repeater>
        </table>
    </td><td valign="top">
        <table class="admintable" width="100%">
            <tr><th height="25">与 <%= Server.HtmlEncode(customer_name) %> 的交谈</th></tr>
            <asp:Repeater ID="text_data" runat="server"><ItemTemplate>
            <tr><td><%# Eval("info_name") %> <span class="huise12"><%# Eval("info_time") %></span><br /><%# Eval("info_text") %></td></tr>
            </ItemTemplate></asp:Repeater>
        </table>
        <% If customer_name <> "" Then %><iframe src="admin_Customerserver_add.aspx?customer_name=<%= Server.UrlEncode(customer_name) %>" width="100%" height="150" frameborder="0"></iframe><% End If %>
    </td></tr></table>
    </form>
</body>
</html>
