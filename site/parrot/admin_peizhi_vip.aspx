<%@ Page Language="vb" AutoEventWireup="false" Inherits="b2b_parrot_admin_peizhi_vip" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>会员设置</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>会员设置 | <a href="admin_peizhi_vip_jifen.aspx">会员积分设置</a></td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">开放注册：</td><td><asp:RadioButtonList ID="pz_add_user_true" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">开放</asp:ListItem><asp:ListItem Value="False">关闭</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td align="right">会员公告：</td><td><asp:TextBox ID="pz_user_gg" runat="server" TextMode="MultiLine" Rows="5" Width="90%"></asp:TextBox></td></tr>
        <tr><td align="right">注册协议：</td><td><asp:TextBox ID="pz_userxy" runat="server" TextMode="MultiLine" Rows="8" Width="90%"></asp:TextBox></td></tr>
        <tr><td align="right">注册成功提示：</td><td><asp:TextBox ID="pz_user_add_True" runat="server" TextMode="MultiLine" Rows="5" Width="90%"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
