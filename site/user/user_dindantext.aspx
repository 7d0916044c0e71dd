<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_user_user_dindantext" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>订单详情</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>订单详情</b></div>
<table cellpadding="4" border="1" style="margin:8px;border-color:#ccc;width:98%">
<tr style="background:#f5f5f5"><td colspan="2"><b>订单信息</b>　<a href="user_dindan.aspx">返回订单列表</a></td></tr>
<tr><td align="right" width="120">订单编号：</td><td><asp:Label ID="dd_uid" runat="server" /><asp:TextBox ID="dd_cp_id" runat="server" ReadOnly="True" style="display:none" /></td></tr>
<tr><td align="right">商品名称：</td><td><asp:Image ID="dd_img" runat="server" style="float:right;max-width:120px" /><asp:Label ID="dd_name" runat="server" /></td></tr>
<tr><td align="right">商品货号：</td><td><asp:Label ID="dd_hh" runat="server" /><% If dd_cp_id.Text = "trolleys" Then %><% For Each t As String In shop_trolley %><% If t.Contains("|") Then %><br />商品编号 <%=t.Split("|")(0)%> × <%=t.Split("|")(1)%><% End If %><% Next %><% End If %></td></tr>
<tr><td align="right">单价：</td><td><asp:Label ID="dd_cp_jg" runat="server" /> 元</td></tr>
<tr><td align="right">数量：</td><td><asp:TextBox ID="dd_sl" runat="server" Width="50" Enabled="False" AutoPostBack="True" /></td></tr>
<tr><td align="right">运费：</td><td><asp:Label ID="dd_cp_yf" runat="server" /> 元</td></tr>
<tr><td align="right">合计：</td><td><asp:Label ID="dd_cp_hj" runat="server" ForeColor="Red" /> 元　付款方式：<%=dd_fkfs_sing%></td></tr>
<tr style="background:#f5f5f5"><td colspan="2"><b>收货信息</b></td></tr>
<tr><td align="right">会员：</td><td><asp:TextBox ID="dd_xm" runat="server" ReadOnly="True" /></td></tr>
<tr><td align="right">收货人：</td><td><asp:TextBox ID="dd_sgname" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">联系电话：</td><td><asp:TextBox ID="dd_dh" runat="server" MaxLength="50" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">QQ：</td><td><asp:TextBox ID="dd_qq" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">电子邮箱：</td><td><asp:TextBox ID="dd_email" runat="server" MaxLength="100" /></td></tr>
<tr><td align="right">邮政编码：</td><td><asp:TextBox ID="dd_yp" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">收货地址：</td><td><asp:TextBox ID="dd_dz" runat="server" MaxLength="255" Width="300" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">备注：</td><td><asp:TextBox ID="dd_nr" runat="server" TextMode="MultiLine" Width="300" Height="60" /></td></tr>
<tr style="background:#f5f5f5"><td colspan="2"><b>使用物品</b><asp:Label ID="goods_ts" runat="server" ForeColor="Red" /></td></tr>
<tr><td colspan="2"><input type="radio" name="user_goods" value="notusegoods" checked="checked" /> 不使用物品
<asp:Repeater ID="repeater_user_goods" runat="server"><ItemTemplate><br /><input type="radio" name="user_goods" value="<%# Eval("g_id") %>" /> <%# Eval("g_name") %>（<%# Eval("g_manner") %> <%# Eval("g_equation") %> <%# Eval("g_quantity") %>）</ItemTemplate></asp:Repeater>
<br /><asp:Button ID="use_goods_ok" runat="server" Text="使用物品" /></td></tr>
<tr style="background:#f5f5f5"><td colspan="2"><b>结算</b>：<asp:Label ID="dd_cp_jg2" runat="server" /> × <asp:Label ID="dd_sl2" runat="server" /> + 运费 <asp:Label ID="dd_cp_yf2" runat="server" /> = <asp:Label ID="dd_cp_hj2" runat="server" ForeColor="Red" /> 元</td></tr>
<% If add_dd_ok.Visible Then %><tr><td align="right">付款方式：</td><td><% For Each p As String In payPlatform_sing.Split("|") %><% If dd_fkfs_select = "0" OrElse dd_fkfs_select = "" OrElse dd_fkfs_select = p Then %><input type="radio" name="fkfs" value="<%=p%>" /><%=p.Replace("noweb", "货到付款").Replace("redb", "红币支付").Replace("alipay", "支付宝担保交易")%>　<% End If %><% Next %></td></tr><% End If %>
<tr><td></td><td><asp:Button ID="add_dd_ok" runat="server" Text="确认订单" Enabled="False" Visible="False" /><asp:Button ID="add_qr_ok" runat="server" Text="确认收货" Enabled="False" Visible="False" OnClientClick="return confirm('确认已经收到货物吗？');" /></td></tr>
</table>
</form></body>
</html>
