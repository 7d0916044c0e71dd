<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_dindan" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>我的订单</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>我的订单</b></div>
<script type="text/javascript">function ShowHtmlString(w, h, url, title) { location.href = url; }</script>
<table cellpadding="4" border="1" style="margin:8px;border-color:#ccc;width:98%">
<tr style="background:#f5f5f5"><th>订单编号</th><th>商品名称</th><th>金额</th><th>下单时间</th><th>付款方式</th><th>状态</th><th>操作</th></tr>
<asp:Repeater ID="user_dingdan" runat="server"><ItemTemplate>
<tr><td><%# Eval("dd_id") %></td><td><%# Eval("dd_name") %></td><td><%# Eval("dd_cp_hj") %></td><td><%# Eval("dd_sj") %></td><td><%# Eval("dd_fkfs") %></td><td><%# Eval("dd_zhifu") %></td><td><a href="user_dindantext.aspx?dd_id=<%# Eval("dd_id") %>">查看</a></td></tr>
</ItemTemplate></asp:Repeater>
</table>
<asp:Label ID="web_page" runat="server" />
</form></body>
</html>
