<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_form" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>自定义表单</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>自定义表单</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">表单名称：</td><td><asp:TextBox ID="add_form_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="add_form_ok" runat="server" Text="新建表单" /><asp:Button ID="add_form_up" runat="server" Text="修改名称" Visible="False" /> <asp:Label ID="add_form_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>编号</th><th>表单名称</th><th>操作</th></tr>
<% For Each r As System.Data.DataRow In form_tb.Rows %>
<tr><td><%= r("form_id") %></td><td><%= r("form_name") %></td>
<td><a href="admin_form_text.aspx?admin_form_id=<%= r("form_id") %>">表单字段</a> | <a href="admin_form_table.aspx?form_id=<%= r("form_id") %>">提交记录</a> | <a href="admin_form.aspx?form_up=True&amp;form_id=<%= r("form_id") %>">改名</a> | <a href="admin_form.aspx?form_delete=True&amp;form_id=<%= r("form_id") %>" onclick="return confirm('删除表单将同时删除其提交记录，确认？');">删除</a></td></tr>
<% Next %>
</table>
</form>
</body>
</html>
