<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_changpin_Print" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>商品列表</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>商品列表</td></tr></table>
<table class="admintable" width="100%">
<tr><th>编号</th><th>货号</th><th>商品名称</th><th>价格</th><th>特价</th><th>运费</th><th>状态</th></tr>
<% For Each id As String In Print_id
For Each r As System.Data.DataRow In ubb.tables("select cp_id,cp_hh,cp_name,cp_jg,cp_tjjg,cp_yf,cp_verify from wn_cp where cp_id=" & CLng(Val(id))).Rows %>
<tr><td><%= r("cp_id") %></td><td><%= r("cp_hh") %></td><td><%= r("cp_name") %></td><td><%= r("cp_jg") %></td><td><%= r("cp_tjjg") %></td><td><%= r("cp_yf") %></td><td><%= r("cp_verify") %></td></tr>
<% Next
Next %>
</table>
<p align="center"><input type="button" value="打印" onclick="window.print();" /></p>
</form>
</body>
</html>
