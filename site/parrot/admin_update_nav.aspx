<%@ Page Language="vb" AutoEventWireup="false" Inherits="b2b_parrot_admin_update_nav" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>修改导航</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_nav.aspx">导航管理</a> &gt; 修改导航</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="15%" height="30" align="right">导航名称：</td><td><asp:TextBox ID="n_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">指向地址：</td><td><asp:TextBox ID="n_url" runat="server" CssClass="lvsetext440x22"></asp:TextBox><asp:Label ID="n_fid_string" runat="server"></asp:Label><asp:DropDownList ID="n_fid" runat="server"></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">排序：</td><td><asp:TextBox ID="n_px" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">打开方式：</td><td><asp:DropDownList ID="n_open" runat="server"><asp:ListItem Value="_self">本窗口</asp:ListItem><asp:ListItem Value="_blank">新窗口</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">说明：</td><td><asp:TextBox ID="n_sm" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_new_zlei_ok" runat="server" Text="保存修改" /> <asp:Label ID="up_nav_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
