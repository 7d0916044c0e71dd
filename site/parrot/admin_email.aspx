<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_email" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>站内信件</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>站内信件</td></tr></table>
<p><a href="admin_email.aspx?email=%E6%94%B6%E4%BB%B6%E7%AE%B1">收件箱</a> | <a href="admin_email.aspx?email=%E5%8F%91%E4%BB%B6%E7%AE%B1">发件箱</a> | <a href="admin_email_add.aspx">写信件</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>标题</th><th>发件人</th><th>收件人</th><th>时间</th><th>状态</th></tr>
<asp:Repeater ID="data_email_data" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="emails_int_id" value="<%# Eval("email_id") %>" /></td><td><%# Eval("email_bt") %></td><td><%# Eval("email_my_name") %></td>
<td><%# Eval("email_your_name") %></td><td><%# Eval("email_shijian") %></td><td><%# Eval("email_verify") %></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="6"><asp:Button ID="email_quantity_delete" runat="server" Text="删除选中" OnClientClick="return confirm('确认删除选中的信件？');" /></td></tr>
<tr><td colspan="6"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
