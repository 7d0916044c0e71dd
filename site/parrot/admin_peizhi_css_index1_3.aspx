<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_peizhi_css_index1_3" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>文章评论样式</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_peizhi_css.aspx">网站风格</a> &gt; 文章评论样式</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">文字颜色：</td><td><asp:TextBox ID="pz_css_news_pl_tables_text" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">标题背景图片：</td><td><asp:TextBox ID="pz_css_news_pl_tables_bgimages" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">分隔图片：</td><td><asp:TextBox ID="pz_css_news_pl_tables_pximages" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">边框颜色：</td><td><asp:TextBox ID="pz_css_news_pl_tables_border" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_news_pl_tables_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_news_pl_tables_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
