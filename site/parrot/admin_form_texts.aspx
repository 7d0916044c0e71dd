<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_form_texts" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>查看表单记录</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>查看表单记录</td></tr></table>
<table class="admintable" width="100%">
<% For i As Integer = 0 To form_table.Length - 1 %>
<tr><td width="140"><%= form_table(i).Split(","c)(0) %>：</td><td><%= If(i < form_text.Length, Server.HtmlEncode(form_text(i)), "") %></td></tr>
<% Next %>
<tr><td></td><td><a href="admin_form_table.aspx?form_id=<%= ubb.query_string("form_id") %>">返回记录列表</a></td></tr>
</table>
</form>
</body>
</html>
