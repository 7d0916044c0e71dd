<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_email_text" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><asp:Label ID="email_bts" runat="server" /><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <a href="user_email.aspx">收件箱</a> - <b>阅读信件</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right">标题：</td><td><b><asp:Label ID="email_bt" runat="server" /></b></td></tr>
<tr><td align="right">发件人：</td><td><asp:Label ID="email_my_name" runat="server" /></td></tr>
<tr><td align="right">收件人：</td><td><asp:Label ID="email_your_name" runat="server" /></td></tr>
<tr><td align="right">时间：</td><td><asp:Label ID="email_shijian" runat="server" /></td></tr>
<tr><td align="right" valign="top">内容：</td><td><asp:Label ID="email_nr" runat="server" /></td></tr>
<tr><td></td><td><a href="user_add_email.aspx">写信</a></td></tr>
</table>
</form></body>
</html>
