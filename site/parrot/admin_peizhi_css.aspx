<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_peizhi_css" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>网站风格</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>网站风格</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td height="30">分项样式：<a href="admin_peizhi_css_index1_1.aspx">导航栏</a> | <a href="admin_peizhi_css_index1_2.aspx">首页推荐文章</a> | <a href="admin_peizhi_css_index1_3.aspx">文章评论</a> | <a href="admin_peizhi_css_index1_4.aspx">文章列表</a> | <a href="admin_peizhi_css_index1_5.aspx">资讯导航</a> | <a href="admin_peizhi_css_index1_6.aspx">左侧文章框</a> | <a href="admin_peizhi_css_index1_7.aspx">商品列表</a> | <a href="admin_peizhi_css_index1_8.aspx">热卖商品</a> | <a href="admin_peizhi_css_index1_9.aspx">在线调查</a> | <a href="admin_peizhi_css_index1_10.aspx">商品导航</a> | <a href="admin_peizhi_css_index1_11.aspx">友情链接</a> | <a href="admin_peizhi_css_index1_12.aspx">会员登录框</a> | <a href="admin_peizhi_css_index1_13.aspx">导航框</a> | <a href="admin_peizhi_css_index1_14.aspx">随机商品</a></td></tr>
    </table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">页面背景</th></tr>
        <tr><td width="20%" height="30" align="right">页面上边距：</td><td><asp:TextBox ID="pz_css_padding_top" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">背景颜色：</td><td><asp:TextBox ID="pz_css_background_color" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">背景图片：</td><td><asp:TextBox ID="pz_css_background_image" runat="server" CssClass="lvsetext440x22 img"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">链接颜色：</td><td><asp:TextBox ID="pz_css_a_color" runat="server" CssClass="lvsetext150x22 color"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">背景固定：</td><td><asp:RadioButtonList ID="pz_css_background_attachment" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">固定</asp:ListItem><asp:ListItem Value="False">随页面滚动</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td height="30" align="right">背景平铺：</td><td><asp:RadioButtonList ID="pz_css_background_repeat" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">平铺</asp:ListItem><asp:ListItem Value="False">不平铺</asp:ListItem><asp:ListItem Value="True_x">横向平铺</asp:ListItem><asp:ListItem Value="True_y">纵向平铺</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_ok" runat="server" Text="保存背景" /> <asp:Label ID="pz_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    <table class="admintable" width="100%">
        <tr><th height="25">预置风格（点击应用）</th></tr>
        <tr><td height="30"><asp:Repeater ID="data_page" runat="server"><ItemTemplate><a href="admin_peizhi_css.aspx?css_index=True&amp;css_name=<%# Server.UrlEncode(Eval("imagename")) %>" onclick="return confirm('应用此风格将覆盖当前样式设置，确认吗？');"><%# Eval("imagename") %></a>　</ItemTemplate></asp:Repeater></td></tr>
        <tr><th height="25">风格代码导入/导出</th></tr>
        <tr><td><asp:TextBox ID="pz_css_drtext" runat="server" TextMode="MultiLine" Rows="6" Width="95%"></asp:TextBox></td></tr>
        <tr><td height="30"><asp:Button ID="up_dcok" runat="server" Text="导出当前风格" /> <asp:Button ID="up_drok" runat="server" Text="导入风格代码" /> <asp:Label ID="pz_drts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
