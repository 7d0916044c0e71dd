<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_js_shop" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>商品调用</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>商品调用代码</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="15%" height="30" align="right">商品分类：</td><td><asp:DropDownList ID="shop_js_lei" runat="server"></asp:DropDownList> 调用编号：<input name="shop_jsno" type="text" class="lvsetext150x22" value="" /></td></tr>
        <tr><td height="30" align="right">商品范围：</td><td><asp:DropDownList ID="shop_where" runat="server"><asp:ListItem Value="all">全部商品</asp:ListItem><asp:ListItem Value="cp_tj">推荐商品</asp:ListItem><asp:ListItem Value="cp_newzt">新品</asp:ListItem><asp:ListItem Value="cp_hotzt">热卖</asp:ListItem><asp:ListItem Value="cp_goodzt">精品</asp:ListItem></asp:DropDownList> <asp:CheckBox ID="shop_random" runat="server" Text="随机显示" /> 显示条数：<input name="shop_top" type="text" class="lvsetext50x22" value="8" /></td></tr>
        <tr><td height="30" align="right">区域宽 × 高：</td><td><input name="shop_width" type="text" class="lvsetext50x22" value="600" /> × <input name="shop_height" type="text" class="lvsetext50x22" value="300" /> 图片宽 × 高：<input name="shop_imgwidth" type="text" class="lvsetext50x22" value="120" /> × <input name="shop_imgheight" type="text" class="lvsetext50x22" value="120" /></td></tr>
        <tr><td height="30" align="right">图片间距：</td><td>左 <input name="shop_img_marginleft" type="text" class="lvsetext50x22" value="5" /> 上 <input name="shop_img_margintop" type="text" class="lvsetext50x22" value="5" /> 右 <input name="shop_img_marginright" type="text" class="lvsetext50x22" value="5" /> 下 <input name="shop_img_margindown" type="text" class="lvsetext50x22" value="5" /></td></tr>
        <tr><td height="30" align="right">颜色：</td><td>边框 <input name="shop_img_border" id="shop_img_border" type="text" class="lvsetext150x22 color" value="#CCCCCC" /> 文字 <input name="shop_color" id="shop_color" type="text" class="lvsetext150x22 color" value="#333333" /></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="Button1" runat="server" Text="生成调用代码" /></td></tr>
        <tr><td align="right">JS调用代码：</td><td><asp:TextBox ID="TextBox4" runat="server" TextMode="MultiLine" Rows="3" Width="95%"></asp:TextBox></td></tr>
        <tr><td align="right">模板标签：</td><td><asp:TextBox ID="TextBox5" runat="server" TextMode="MultiLine" Rows="3" Width="95%"></asp:TextBox></td></tr>
    </table>
    </form>
</body>
</html>
