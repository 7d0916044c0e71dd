<%@ Page Language="vb" AutoEventWireup="false" Inherits="b2b_parrot_admin_peizhi_jb" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>网站基本配置</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>网站基本配置 | <a href="admin_peizhi_vip.aspx">会员设置</a> | <a href="admin_peizhi_css.aspx">网站风格</a> | <a href="admin_StyleControl_table.aspx">模板管理</a> | <a href="uploadcms.aspx">系统更新</a></td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">网站名称：</td><td><asp:TextBox ID="pz_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">网站标语：</td><td><asp:TextBox ID="pz_Slogan" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">网站关键字：</td><td><asp:TextBox ID="pz_Keywords" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">网站描述：</td><td><asp:TextBox ID="pz_Description" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">网站LOGO：</td><td><asp:TextBox ID="pz_logo" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">留言分类：</td><td><asp:TextBox ID="pz_ly_lei" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">内容替换：</td><td><asp:TextBox ID="pz_replace" runat="server" TextMode="MultiLine" Rows="4" Width="90%"></asp:TextBox><br /><span class="huise12">格式：正则表达式,替换为|正则表达式,替换为</span></td></tr>
        <tr><th colspan="2" height="25">在线客服（QQ/旺旺）</th></tr>
        <tr><td height="30" align="right">QQ号码：</td><td><asp:TextBox ID="pz_qq" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">旺旺账号：</td><td><asp:TextBox ID="pz_ww" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">客服说明：</td><td><asp:TextBox ID="pz_bb" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><th colspan="2" height="25">邮件与在线交谈</th></tr>
        <tr><td height="30" align="right">邮件服务器：</td><td><asp:TextBox ID="pz_mailserver" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">发信邮箱：</td><td><asp:TextBox ID="pz_mailuser" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">邮箱密码：</td><td><asp:TextBox ID="pz_mailmima" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">管理员邮箱：</td><td><asp:TextBox ID="pz_mailurl" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">交谈邮件通知：</td><td><asp:RadioButtonList ID="pz_mailonlinetalk" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">开启</asp:ListItem><asp:ListItem Value="False">关闭</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td height="30" align="right">智能自动回复：</td><td><asp:RadioButtonList ID="pz_Customer_auto" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">开启</asp:ListItem><asp:ListItem Value="False">关闭</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><th colspan="2" height="25">QQ登录</th></tr>
        <tr><td height="30" align="right">QQ APP ID：</td><td><asp:TextBox ID="pz_qqappid" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">QQ APP KEY：</td><td><asp:TextBox ID="pz_qqappkey" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
