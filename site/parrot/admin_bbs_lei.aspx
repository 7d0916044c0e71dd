<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_bbs_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>论坛类别管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>论坛类别管理</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">板块名称：</td><td><asp:TextBox ID="bbs_lei_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>名称颜色：</td><td><asp:TextBox ID="bbs_lei_color" runat="server" CssClass="lvsetext150x22" Text="#000000"></asp:TextBox></td></tr>
<tr><td>板块图标：</td><td><asp:TextBox ID="bbs_lei_img" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>主题分类：</td><td><asp:TextBox ID="bbs_lei_catgory" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 用 | 分隔</td></tr>
<tr><td>版主：</td><td><asp:TextBox ID="bbs_lei_manage" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 用 | 分隔</td></tr>
<tr><td>排序：</td><td><asp:TextBox ID="bbs_lei_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox></td></tr>
<tr><td>发帖间隔（秒）：</td><td><asp:TextBox ID="bbs_lei_time" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="bbs_lei_ok" runat="server" Text="添加板块" /><asp:Button ID="bbs_lei_up" runat="server" Text="修改板块" Visible="False" /> <asp:Label ID="bbs_lei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>编号</th><th>板块名称</th><th>主题分类</th><th>操作</th></tr>
<asp:Repeater ID="bbs_lei_repeater" runat="server"><ItemTemplate>
<tr><td><%# Eval("bbs_lei_id") %></td><td><%# Eval("bbs_lei_name") %></td><td><%# Eval("bbs_lei_catgory") %></td>
<td><a href="admin_bbs_lei.aspx?bbs_lei_id=<%# Eval("bbs_lei_id") %>">修改</a> | <a href="admin_bbs_lei.aspx?delete_bbs_lei=delete&amp;delete_bbs_lei_id=<%# Eval("bbs_lei_id") %>" onclick="return confirm('删除板块将同时删除其全部主题和回复，确认？');">删除</a></td></tr>
</ItemTemplate></asp:Repeater>
</table>
</form>
</body>
</html>
