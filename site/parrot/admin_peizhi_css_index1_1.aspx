<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_peizhi_css_index1_1" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>导航栏样式</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_peizhi_css.aspx">网站风格</a> &gt; 导航栏样式</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">导航栏</th></tr>
        <tr><td width="20%" height="30" align="right">导航宽度：</td><td><asp:TextBox ID="nav_width" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">导航高度：</td><td><asp:TextBox ID="nav_height" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">背景颜色：</td><td><asp:TextBox ID="nav_background_color" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">背景图片：</td><td><asp:TextBox ID="nav_bgimages" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">margin-top：</td><td><asp:TextBox ID="nav_margin_top" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">margin-right：</td><td><asp:TextBox ID="nav_margin_right" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">margin-bottom：</td><td><asp:TextBox ID="nav_margin_bottom" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">margin-left：</td><td><asp:TextBox ID="nav_margin_left" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">padding-top：</td><td><asp:TextBox ID="nav_padding_top" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">padding-right：</td><td><asp:TextBox ID="nav_padding_right" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">padding-bottom：</td><td><asp:TextBox ID="nav_padding_bottom" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">padding-left：</td><td><asp:TextBox ID="nav_padding_left" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><th colspan="2" height="25">导航项</th></tr>
        <tr><td height="30" align="right">项目宽度：</td><td><asp:TextBox ID="nav_itemwidth" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文字大小：</td><td><asp:TextBox ID="nav_textsize" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文字颜色：</td><td><asp:TextBox ID="nav_text" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">当前文字颜色：</td><td><asp:TextBox ID="nav_texts" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">文字对齐：</td><td><asp:DropDownList ID="nev_itemtextalign" runat="server"><asp:ListItem>left</asp:ListItem><asp:ListItem>center</asp:ListItem><asp:ListItem>right</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">item margin-top：</td><td><asp:TextBox ID="nav_itemmargin_top" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">item margin-right：</td><td><asp:TextBox ID="nav_itemmargin_right" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">item margin-bottom：</td><td><asp:TextBox ID="nav_itemmargin_bottom" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">item margin-left：</td><td><asp:TextBox ID="nav_itemmargin_left" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">item padding-top：</td><td><asp:TextBox ID="nav_itempadding_top" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">item padding-right：</td><td><asp:TextBox ID="nav_itempadding_right" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">item padding-bottom：</td><td><asp:TextBox ID="nav_itempadding_bottom" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">item padding-left：</td><td><asp:TextBox ID="nav_itempadding_left" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">项目背景图片：</td><td><asp:TextBox ID="nav_itembgimg" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox><br /><asp:DropDownList ID="nav_itembgimg_repeat" runat="server"><asp:ListItem>no-repeat</asp:ListItem><asp:ListItem>repeat</asp:ListItem><asp:ListItem>repeat-x</asp:ListItem><asp:ListItem>repeat-y</asp:ListItem></asp:DropDownList> <asp:DropDownList ID="nav_itembgimg_position_a" runat="server"><asp:ListItem>left</asp:ListItem><asp:ListItem>center</asp:ListItem><asp:ListItem>right</asp:ListItem></asp:DropDownList> <asp:DropDownList ID="nav_itembgimg_position_b" runat="server"><asp:ListItem>top</asp:ListItem><asp:ListItem>center</asp:ListItem><asp:ListItem>bottom</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">当前项目背景图片：</td><td><asp:TextBox ID="nav_itembgimgs" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox><br /><asp:DropDownList ID="nav_itembgimgs_repeat" runat="server"><asp:ListItem>no-repeat</asp:ListItem><asp:ListItem>repeat</asp:ListItem><asp:ListItem>repeat-x</asp:ListItem><asp:ListItem>repeat-y</asp:ListItem></asp:DropDownList> <asp:DropDownList ID="nav_itembgimgs_position_a" runat="server"><asp:ListItem>left</asp:ListItem><asp:ListItem>center</asp:ListItem><asp:ListItem>right</asp:ListItem></asp:DropDownList> <asp:DropDownList ID="nav_itembgimgs_position_b" runat="server"><asp:ListItem>top</asp:ListItem><asp:ListItem>center</asp:ListItem><asp:ListItem>bottom</asp:ListItem></asp:DropDownList></td></tr>
        <tr><th colspan="2" height="25">下拉子导航</th></tr>
        <tr><td height="30" align="right">文字颜色：</td><td><asp:TextBox ID="navs_text" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">当前文字颜色：</td><td><asp:TextBox ID="navs_hover_text" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">背景颜色：</td><td><asp:TextBox ID="navs_background_color" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">当前背景颜色：</td><td><asp:TextBox ID="navs_background_colors" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">分隔线颜色：</td><td><asp:TextBox ID="navs_border_bottom_color" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">当前分隔线颜色：</td><td><asp:TextBox ID="navs_border_bottom_colors" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">透明度：</td><td><asp:TextBox ID="navs_border_bottom_opacity" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_nav_ok" runat="server" Text="保存设置" /></td></tr>
    </table>
    </form>
</body>
</html>
