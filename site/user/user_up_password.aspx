<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_up_password" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>修改密码</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>修改密码</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right">用户名：</td><td><asp:Label ID="user_uid" runat="server" /></td></tr>
<tr><td align="right">原密码：</td><td><asp:TextBox ID="user_mima" runat="server" TextMode="Password" MaxLength="50" /></td></tr>
<tr><td align="right">新密码：</td><td><asp:TextBox ID="user_newmima" runat="server" TextMode="Password" MaxLength="50" /></td></tr>
<tr><td align="right">确认新密码：</td><td><asp:TextBox ID="user_newmima2" runat="server" TextMode="Password" MaxLength="50" /></td></tr>
<tr><td></td><td><asp:Button ID="up_mima_ok" runat="server" Text="修改密码" /> <asp:Label ID="up_mima_ts" runat="server" ForeColor="Red" /></td></tr>
</table>
</form></body>
</html>
