<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_mygoods" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>我的物品</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>我的物品</b></div>
<table cellpadding="4" border="1" style="margin:8px;border-color:#ccc;width:98%">
<tr style="background:#f5f5f5"><th>物品</th><th>名称</th><th>作用</th><th>数值</th><th>有效期至</th><th>操作</th></tr>
<asp:Repeater ID="repeater_user_goods" runat="server"><ItemTemplate>
<tr><td><img src="<%# Eval("g_img_url") %>" alt="" style="max-width:40px" /></td><td><%# Eval("g_name") %></td><td><%# Eval("g_manner") %> <%# Eval("g_equation") %></td><td><%# Eval("g_quantity") %></td><td><%# Eval("g_effective_time") %></td><td><%# Eval("g_site") %></td></tr>
</ItemTemplate></asp:Repeater>
</table>
</form></body>
</html>
