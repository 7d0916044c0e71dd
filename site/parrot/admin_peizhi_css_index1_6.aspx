<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_peizhi_css_index1_6" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>左侧文章框样式</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_peizhi_css.aspx">网站风格</a> &gt; 左侧文章框样式</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">边框颜色：</td><td><asp:TextBox ID="pz_css_left_news_table_border" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文字颜色：</td><td><asp:TextBox ID="pz_css_left_news_table_text" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">标题背景图片：</td><td><asp:TextBox ID="pz_css_left_news_table_bgimages" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文章图标：</td><td><asp:RadioButtonList ID="pz_news_lefttbimg" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">显示</asp:ListItem><asp:ListItem Value="False">隐藏</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_left_news_table_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_left_news_table_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
