<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_index" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>后台管理登录</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <link rel="Shortcut Icon" href="parrot.ico" />
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintable" width="360" align="center" style="margin-top:120px">
        <tr><th colspan="2" height="30">后台管理登录</th></tr>
        <tr><td width="25%" height="30" align="right">用户名：</td><td><asp:TextBox ID="admin_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">密　码：</td><td><asp:TextBox ID="admin_mima" runat="server" TextMode="Password" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="login_ok" runat="server" Text="登 录" /> <asp:Label ID="login_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
