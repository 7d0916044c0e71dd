<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_email" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>站内信件</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>站内信件</b></div>
<div style="margin:8px"><a href="user_email.aspx">收件箱</a> | <a href="user_email.aspx?box=out">发件箱</a> | <a href="user_add_email.aspx">写信</a></div>
<table cellpadding="4" border="1" style="margin:8px;border-color:#ccc;width:98%">
<tr style="background:#f5f5f5"><th>标题</th><th>发件人</th><th>收件人</th><th>时间</th><th>状态</th></tr>
<asp:Repeater ID="email_list" runat="server"><ItemTemplate>
<tr><td><a href="user_email_text.aspx?id=<%# Eval("email_id") %>"><%# Server.HtmlEncode(Eval("email_bt")) %></a></td><td><%# Server.HtmlEncode(Eval("email_my_name")) %></td><td><%# Server.HtmlEncode(Eval("email_your_name")) %></td><td><%# Eval("email_shijian") %></td><td><%# Eval("email_verify") %></td></tr>
</ItemTemplate></asp:Repeater>
</table>
</form></body>
</html>
