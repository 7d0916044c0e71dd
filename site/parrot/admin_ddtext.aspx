<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_ddtext" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>订单详情</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>订单详情</td></tr></table>
<table class="admintable" width="100%">
<tr><th colspan="4">订单摘要 <asp:Label ID="goods_ts" runat="server" ForeColor="Red"></asp:Label></th></tr>
<tr><td width="100">数量：</td><td><asp:Label ID="dd_sl2" runat="server"></asp:Label></td><td width="100">下单时间：</td><td><asp:Label ID="dd_sj2" runat="server"></asp:Label></td></tr>
<tr><td>单价：</td><td><asp:TextBox ID="dd_jg2" runat="server" CssClass="lvsetext50x22" AutoPostBack="True" Enabled="False"></asp:TextBox></td><td>运费：</td><td><asp:TextBox ID="dd_yf2" runat="server" CssClass="lvsetext50x22" AutoPostBack="True" Enabled="False"></asp:TextBox></td></tr>
<tr><td>合计：</td><td colspan="3"><asp:Label ID="dd_hj2" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th colspan="4">商品信息</th></tr>
<tr><td width="100" rowspan="5"><asp:Image ID="dd_cp_image" runat="server" Width="90" /></td><td width="100">商品：</td><td colspan="2"><asp:Label ID="dd_name" runat="server"></asp:Label></td></tr>
<tr><td>货号：</td><td colspan="2"><asp:Label ID="dd_hh" runat="server"></asp:Label><% If shop_trolley.Length > 1 OrElse tb.Rows(0)("dd_hh").ToString().Contains("|") Then %><br /><% For Each s As String In shop_trolley %><a href="../Shop_Text.aspx?cp_id=<%= s.Split("|"c)(0) %>" target="_blank">商品<%= s.Split("|"c)(0) %></a> × <%= If(s.Contains("|"), s.Split("|"c)(1), "1") %>　<% Next %><% End If %></td></tr>
<tr><td>数量：</td><td colspan="2"><asp:TextBox ID="dd_sl" runat="server" CssClass="lvsetext50x22" AutoPostBack="True" Enabled="False"></asp:TextBox></td></tr>
<tr><td>单价/运费：</td><td colspan="2"><asp:TextBox ID="dd_jg" runat="server" CssClass="lvsetext50x22" AutoPostBack="True" Enabled="False"></asp:TextBox> / <asp:TextBox ID="dd_yf" runat="server" CssClass="lvsetext50x22" AutoPostBack="True" Enabled="False"></asp:TextBox></td></tr>
<tr><td>合计：</td><td colspan="2"><asp:Label ID="dd_hj" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th colspan="4">收货信息</th></tr>
<tr><td width="100">下单时间：</td><td><asp:Label ID="dd_sj" runat="server"></asp:Label></td><td width="100">付款方式：</td><td><asp:Label ID="dd_fkfs" runat="server"></asp:Label></td></tr>
<tr><td>会员：</td><td><asp:Label ID="dd_xm" runat="server"></asp:Label></td><td>收货人：</td><td><asp:Label ID="dd_sgname" runat="server"></asp:Label></td></tr>
<tr><td>电话：</td><td><asp:Label ID="dd_dh" runat="server"></asp:Label></td><td>QQ：</td><td><asp:Label ID="dd_qq" runat="server"></asp:Label></td></tr>
<tr><td>邮箱：</td><td><asp:Label ID="dd_email" runat="server"></asp:Label></td><td>邮编：</td><td><asp:Label ID="dd_yp" runat="server"></asp:Label></td></tr>
<tr><td>地址：</td><td colspan="3"><asp:Label ID="dd_dz" runat="server"></asp:Label></td></tr>
<tr><td>订单状态：</td><td colspan="3"><asp:DropDownList ID="dd_admin_zhifu" runat="server" AutoPostBack="True" Enabled="False"><asp:ListItem Value="0">待对方创建交易</asp:ListItem><asp:ListItem Value="1">交易已创建 待付款</asp:ListItem><asp:ListItem Value="2">地址已填写 待付款</asp:ListItem><asp:ListItem Value="3">已付款 待发货</asp:ListItem><asp:ListItem Value="4">已发货 待确认收货</asp:ListItem><asp:ListItem Value="5">交易成功</asp:ListItem><asp:ListItem Value="6">交易关闭</asp:ListItem><asp:ListItem Value="7">价格已修改 待付款</asp:ListItem><asp:ListItem Value="8">已提交退款申请</asp:ListItem><asp:ListItem Value="9">已成功退款</asp:ListItem><asp:ListItem Value="10">成功退款交易关闭</asp:ListItem><asp:ListItem Value="11">手工单,未付款</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>备注：</td><td colspan="3"><asp:TextBox ID="dd_nr" runat="server" TextMode="MultiLine" Rows="4" Width="98%" AutoPostBack="True"></asp:TextBox></td></tr>
<tr><td></td><td colspan="3"><a href="admin_add_changpin_dd.aspx">返回订单管理</a></td></tr>
</table>
</form>
</body>
</html>
