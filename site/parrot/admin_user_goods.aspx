<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_user_goods" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>会员物品</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>会员物品</td></tr></table>
<p><% If ubb.query_string("system_goods_obj") = "True" Then %>未发放物品库<% Else %>会员 <%= Server.HtmlEncode(ubb.query_string("user_id")) %> 的物品<% End If %> | <a href="admin_goods.aspx">添加物品</a> | <a href="admin_user_goods.aspx?system_goods_obj=True&amp;user_id=<%= Server.UrlEncode(ubb.query_string("user_id")) %>">未发放物品库</a></p>
<p><asp:DropDownList ID="select_g_site" runat="server"><asp:ListItem>使用方式</asp:ListItem><asp:ListItem>自定使用</asp:ListItem><asp:ListItem>订单运算</asp:ListItem></asp:DropDownList>
<asp:DropDownList ID="select_g_manner" runat="server"><asp:ListItem>运算对象</asp:ListItem><asp:ListItem>会员积分</asp:ListItem><asp:ListItem>会员等级</asp:ListItem><asp:ListItem>订单金额</asp:ListItem><asp:ListItem>运输费用</asp:ListItem></asp:DropDownList>
<asp:DropDownList ID="select_g_equation" runat="server"><asp:ListItem>运算方式</asp:ListItem><asp:ListItem>修改</asp:ListItem><asp:ListItem>累加</asp:ListItem><asp:ListItem>递减</asp:ListItem><asp:ListItem>乘以</asp:ListItem></asp:DropDownList>
<asp:TextBox ID="select_g_effective_time" runat="server" CssClass="lvsetext150x22" Text="有效时间"></asp:TextBox>
<asp:DropDownList ID="select_g_effective" runat="server"><asp:ListItem>筛选状态</asp:ListItem><asp:ListItem>有效</asp:ListItem><asp:ListItem>无效</asp:ListItem><asp:ListItem>已使用</asp:ListItem><asp:ListItem>已过期</asp:ListItem></asp:DropDownList>
<asp:TextBox ID="select_string" runat="server" CssClass="lvsetext150x22" Text="请输入筛选关键字..."></asp:TextBox>
<asp:Button ID="select_button_ok" runat="server" Text="筛选" /> <asp:Button ID="select_button_False" runat="server" Text="显示全部" /></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>物品</th><th>名称</th><th>使用方式</th><th>运算</th><th>有效时间</th><th>所属会员</th><th>发放时间</th><th>状态</th><th>使用时间</th></tr>
<asp:Repeater ID="repeater_admin_goods" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="checkbox_id" value="<%# Eval("g_id") %>" /></td><td><%# Eval("g_img_url") %></td><td>No.<%# Eval("g_id") %> <%# Eval("g_name") %></td><td><%# Eval("g_site") %></td><td><%# Eval("g_manner") %> <%# Eval("g_equation") %> <%# Eval("g_quantity") %>（门槛 <%# Eval("g_use_fw") %>）</td>
<td><%# Eval("g_effective_time") %></td><td><%# Eval("g_user_id") %></td><td><%# Eval("g_outuser_time") %></td><td><%# Eval("g_effective") %></td><td><%# Eval("g_use_time") %></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="10"><asp:Button ID="goods_fafang" runat="server" Text="发放给此会员" /> <asp:Button ID="goods_fafang_false" runat="server" Text="收回物品" /> <asp:Button ID="g_goods_use_True" runat="server" Text="标记已使用" /> <asp:Button ID="g_site_false" runat="server" Text="设为无效" /> <asp:Button ID="g_site_true" runat="server" Text="设为有效" /> <asp:Button ID="g_fuzhi" runat="server" Text="复制选中" /></td></tr>
</table>
</form>
</body>
</html>
