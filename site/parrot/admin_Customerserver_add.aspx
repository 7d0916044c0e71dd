<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_Customerserver_add" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>回复访客</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>回复访客</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td><asp:TextBox ID="TextBox1" runat="server" TextMode="MultiLine" Rows="4" Width="98%"></asp:TextBox></td></tr>
        <tr><td height="30"><asp:Button ID="button1" runat="server" Text="发送回复" /> <asp:Label ID="Label1" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
