<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_goods" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>会员物品管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>会员物品管理</td></tr></table>
<p><a href="admin_user_goods.aspx?system_goods_obj=True">查看未发放物品库</a></p>
<table class="admintable" width="100%">
<tr><th colspan="2">添加物品</th></tr>
<tr><td width="120">物品名称：</td><td><asp:TextBox ID="g_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox> *</td></tr>
<tr><td>物品图片：</td><td><asp:TextBox ID="g_img_url" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>使用方式：</td><td><asp:DropDownList ID="g_site" runat="server"><asp:ListItem>自定使用</asp:ListItem><asp:ListItem>订单运算</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>运算对象：</td><td><asp:DropDownList ID="g_manner" runat="server"><asp:ListItem>会员积分</asp:ListItem><asp:ListItem>会员等级</asp:ListItem><asp:ListItem>订单金额</asp:ListItem><asp:ListItem>运输费用</asp:ListItem></asp:DropDownList> 自定使用：会员积分/会员等级；订单运算：订单金额/运输费用</td></tr>
<tr><td>运算方式：</td><td><asp:DropDownList ID="g_equation" runat="server"><asp:ListItem>修改</asp:ListItem><asp:ListItem>累加</asp:ListItem><asp:ListItem>递减</asp:ListItem><asp:ListItem>乘以</asp:ListItem></asp:DropDownList> 数值：<asp:TextBox ID="g_quantity" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> *</td></tr>
<tr><td>使用门槛：</td><td><asp:TextBox ID="g_use_fw" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> 订单金额高于此值才可使用 *</td></tr>
<tr><td>有效时间：</td><td><asp:TextBox ID="g_effective_time" runat="server" CssClass="lvsetext150x22"></asp:TextBox> 到期日，如 2030-12-31 *</td></tr>
<tr><td></td><td><asp:Button ID="g_add_ok" runat="server" Text="添加物品" /> <asp:Label ID="g_add_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
