<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_peizhi_vip_jifen" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>会员积分设置</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_peizhi_vip.aspx">会员设置</a> &gt; 会员积分设置</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">发表文章：</td><td><asp:TextBox ID="pz_jifen_add_news" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文章被评论：</td><td><asp:TextBox ID="pz_jifen_newx_pl" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">发表评论：</td><td><asp:TextBox ID="pz_jifen_pl" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">推广链接访问：</td><td><asp:TextBox ID="pz_jifen_url" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">每日登录：</td><td><asp:TextBox ID="pz_jifeng_user_login" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">发表论坛主题：</td><td><asp:TextBox ID="pz_jifen_add_bbstext" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">回复论坛主题：</td><td><asp:TextBox ID="pz_jifen_add_bbsreply" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
