<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_cp_pl_text" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>查看商品评论</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>查看商品评论</td></tr></table>
<table class="admintable" width="100%">
<tr><th><asp:Label ID="cp_bt" runat="server"></asp:Label></th></tr>
<tr><td><asp:Label ID="cp_nr" runat="server"></asp:Label></td></tr>
<tr><td><a href="admin_cp_pl_hf.aspx?pl_id=<%= ubb.query_string("pl_id") %>">回复此评论</a> | <a href="admin_cp_pl.aspx">返回评论管理</a></td></tr>
</table>
</form>
</body>
</html>
