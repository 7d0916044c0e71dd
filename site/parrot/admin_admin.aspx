<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_admin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>后台密码管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>后台密码管理</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">原用户名：</td><td><input name="up_admin_yname" type="text" class="lvsetext150x22" /></td></tr>
        <tr><td height="30" align="right">原密码：</td><td><input name="up_admin_ymima" type="password" class="lvsetext150x22" /></td></tr>
        <tr><td height="30" align="right">新用户名：</td><td><input name="up_admin_nname" type="text" class="lvsetext150x22" /> <span class="huise12">留空则不修改</span></td></tr>
        <tr><td height="30" align="right">新密码：</td><td><input name="up_admin_nmima" type="password" class="lvsetext150x22" /></td></tr>
        <tr><td height="30" align="right">确认新密码：</td><td><input name="up_admin_nmima2" type="password" class="lvsetext150x22" /></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_admin_ok" runat="server" Text="保存修改" /> <asp:Label ID="up_admin_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
