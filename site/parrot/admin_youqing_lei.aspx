<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_youqing_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>链接分类</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>链接分类</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">分类名称：</td><td><asp:TextBox ID="yq_lei_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="yq_lei_ok" runat="server" Text="添加分类" /><asp:Button ID="yq_lei_up" runat="server" Text="修改分类" Visible="False" /> <asp:Label ID="yq_lei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>编号</th><th>分类名称</th><th>操作</th></tr>
<asp:Repeater ID="yq_lei" runat="server"><ItemTemplate>
<tr><td><%# Eval("yq_lei_id") %></td><td><%# Eval("yq_lei_name") %></td>
<td><a href="admin_youqing_lei.aspx?yq_lei_id=<%# Eval("yq_lei_id") %>">修改</a> | <a href="admin_youqing_lei.aspx?delete_yq_lei=delete&amp;delete_yq_lei_id=<%# Eval("yq_lei_id") %>" onclick="return confirm('删除后该分类的链接归入默认分类，确认？');">删除</a></td></tr>
</ItemTemplate></asp:Repeater>
</table>
</form>
</body>
</html>
