<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_liuyan" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>留言管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>留言管理</td></tr></table>
<table class="admintable" width="100%">
<tr><th>选</th><th>标题</th><th>留言人</th><th>类别</th><th>时间</th><th>状态</th><th>操作</th></tr>
<asp:Repeater ID="data_ly" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="lyspl_int_id" value="<%# Eval("ly_id") %>" /></td><td><%# Server.HtmlEncode(Eval("ly_bt").ToString()) %></td><td><%# Server.HtmlEncode(Eval("ly_name").ToString()) %></td><td><%# Eval("ly_lei") %></td><td><%# Eval("ly_sj") %></td><td><%# Eval("ly_verify") %></td>
<td><a href="admin_lytext.aspx?admin_id=<%# Eval("ly_id") %>">查看/回复</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="7"><asp:Button ID="Button1" runat="server" Text="审核选中" /> <asp:Button ID="Button2" runat="server" Text="取消审核" /> <asp:Button ID="user_quantity_delete" runat="server" Text="删除选中" OnClientClick="return confirm('确认删除选中的留言？');" /></td></tr>
<tr><td colspan="7"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
