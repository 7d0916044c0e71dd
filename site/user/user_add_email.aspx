<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_add_email" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>写信</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>写信</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right">发件人：</td><td><asp:TextBox ID="add_email_my_name" runat="server" ReadOnly="True" /></td></tr>
<tr><td align="right">收件人：</td><td><asp:TextBox ID="add_email_your_name" runat="server" MaxLength="50" /> 会员用户名，或“管理员”</td></tr>
<tr><td align="right">标题：</td><td><asp:TextBox ID="add_email_bt" runat="server" Width="400" MaxLength="255" /></td></tr>
<tr><td align="right" valign="top">内容：</td><td><asp:TextBox ID="add_email_nr" runat="server" TextMode="MultiLine" Width="400" Height="150" /></td></tr>
<tr><td></td><td><asp:Button ID="add_email_ok" runat="server" Text="发送" /> <asp:Label ID="add_email_ts" runat="server" ForeColor="Red" /></td></tr>
</table>
</form></body>
</html>
