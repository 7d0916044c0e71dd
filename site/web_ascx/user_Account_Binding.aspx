<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_ascx_user_Account_Binding" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>账户绑定</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<table style="margin:8px" cellpadding="3">
<tr><td colspan="2">把当前QQ登录账户合并到已有的本站账户：当前账户的红币和积分转入该账户，当前账户及其资料删除。</td></tr>
<tr><td align="right">本站用户名：</td><td><asp:TextBox ID="binding_user" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">登录密码：</td><td><asp:TextBox ID="binding_password" runat="server" TextMode="Password" MaxLength="50" /></td></tr>
<tr><td></td><td><asp:Button ID="binding_ok" runat="server" Text="确认绑定" OnClientClick="return confirm('绑定后当前账户将被删除，确认继续吗？');" /> <asp:Label ID="binding_ts" runat="server" ForeColor="Red" /></td></tr>
</table></form></body>
</html>
