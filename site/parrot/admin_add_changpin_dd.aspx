<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_add_cp_dd" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>商品订单管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
<script src="js/popup.js" type="text/javascript"></script>
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>商品订单管理</td></tr></table>
<p>订单号：<asp:TextBox ID="dd_sou" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="cp_sou_ok" runat="server" Text="搜索" />
　状态：<a href="admin_add_changpin_dd.aspx">全部</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=0">待创建</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=1">待付款</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=3">待发货</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=4">已发货</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=5">交易成功</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=6">交易关闭</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=8">退款申请</a> | <a href="admin_add_changpin_dd.aspx?dd_zhifu=11">手工单</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>订单号</th><th>商品</th><th>数量</th><th>合计</th><th>运费</th><th>收货人</th><th>付款方式</th><th>时间</th><th>状态</th><th>操作</th></tr>
<asp:Repeater ID="data_dd" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="dd_select" value="<%# Eval("dd_id") %>" /></td><td><%# Eval("dd_uid") %><br /><%# Eval("dd_Platform_uid") %></td><td><%# Eval("dd_name") %></td><td><%# Eval("dd_sl") %></td><td><%# Eval("dd_cp_hj") %></td><td><%# Eval("dd_cp_yf") %></td>
<td><%# Eval("dd_sgname") %></td><td><%# Eval("dd_fkfs") %></td><td><%# Eval("dd_sj") %></td><td><%# Eval("dd_zhifu") %></td>
<td><a href="admin_ddtext.aspx?admin_id=<%# Eval("dd_id") %>">查看</a> | <a href="admin_add_changpin_dd.aspx?delete=dd&amp;delete_id=<%# Eval("dd_id") %>" onclick="return confirm('确认删除此订单？');">删除</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="11"><asp:Button ID="dd_quantity_delete" runat="server" Text="删除选中" OnClientClick="return confirm('确认删除选中的订单？交易中的订单不会被删除。');" /> <a href="admin_ddadd.aspx">生成订单链接</a> | <a href="admin_peizhi_zhifu.aspx">支付宝设置</a></td></tr>
<tr><td colspan="11"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
