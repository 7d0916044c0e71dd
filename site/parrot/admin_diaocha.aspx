<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_diaocha" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>网站调查管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>网站调查管理</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">调查标题：</td><td><asp:TextBox ID="pz_dc" runat="server" CssClass="lvsetext440x22"></asp:TextBox> <asp:Button ID="Button1" runat="server" Text="修改标题" /> <asp:Label ID="Label1" runat="server" ForeColor="Red"></asp:Label></td></tr>
<tr><td>新增选项：</td><td><asp:TextBox ID="add_dc_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="add_dc_ok" runat="server" Text="添加" /> <asp:Label ID="add_dc_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>编号</th><th>选项</th><th>票数</th><th>操作</th></tr>
<asp:Repeater ID="data_dc" runat="server"><ItemTemplate>
<tr><td><%# Eval("dc_id") %></td><td><%# Eval("dc_bt") %></td><td><%# Eval("dc_jg") %></td>
<td><a href="admin_update_diaocha.aspx?up_dc_id=<%# Eval("dc_id") %>">修改</a> | <a href="admin_diaocha.aspx?update=dc&amp;update_id=<%# Eval("dc_id") %>">票数清零</a> | <a href="admin_diaocha.aspx?delete_dc=True&amp;delete_id=<%# Eval("dc_id") %>" onclick="return confirm('确认删除此选项？');">删除</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="4"><a href="admin_diaocha.aspx?update=dccount" onclick="return confirm('确认清零所有票数？');">全部票数清零</a></td></tr>
</table>
</form>
</body>
</html>
