<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_peizhi_css_index1_5" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>资讯导航样式</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_peizhi_css.aspx">网站风格</a> &gt; 资讯导航样式</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">文字颜色：</td><td><asp:TextBox ID="pz_css_wz_nav_text" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">当前文字颜色：</td><td><asp:TextBox ID="pz_css_wz_nav_hover" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">背景图片：</td><td><asp:TextBox ID="pz_css_wz_nav_bgimages" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">当前背景图片：</td><td><asp:TextBox ID="pz_css_wz_nav_bgimagess" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">分隔线颜色：</td><td><asp:TextBox ID="pz_css_nwz_nav_border" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">行高：</td><td><asp:TextBox ID="pz_css_nwz_nav_height" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文字大小：</td><td><asp:TextBox ID="pz_css_wz_nav_size" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文字粗细：</td><td><asp:DropDownList ID="pz_css_wz_nav_weight" runat="server"><asp:ListItem Value="normal">标准</asp:ListItem><asp:ListItem Value="bold">加粗</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">文字对齐：</td><td><asp:DropDownList ID="pz_css_wz_nav_align" runat="server"><asp:ListItem Value="left">居左</asp:ListItem><asp:ListItem Value="center">居中</asp:ListItem><asp:ListItem Value="right">居右</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">文字左间距：</td><td><asp:TextBox ID="pz_css_wz_nav_margin_left" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_wz_nav_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_wz_nav_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
