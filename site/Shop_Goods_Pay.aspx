<%@ Page Language="vb" AutoEventWireup="false" Inherits="Shop_Goods" %><!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"><html xmlns="http://www.w3.org/1999/xhtml" runat="server">
<head>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<title>订单支付 - <%=ubb.xml_tables("web_config.xml", "pz_name")%> - <%=Slogan%></title>
<meta name="keywords" content="<%=Keywords%>" />
<meta name="description" content="<%=Description%>" />
<link href="web_css/body.css" rel="stylesheet" type="text/css"/>
<link href="web_css/string.css" rel="stylesheet" type="text/css"/>
<link href="web_css/button.css" rel="stylesheet" type="text/css"/>
<link href="web_css/textbox.css" rel="stylesheet" type="text/css"/>
</head>
<body>
<form id="form1" runat="server">
<asp:PlaceHolder ID="Navigation1" runat="server"></asp:PlaceHolder>
<asp:PlaceHolder ID="Search3" runat="server"></asp:PlaceHolder>
<div class="string_12" style="width:980px;margin:8px auto;">当前位置：<a href="index.aspx">首页</a> > <%=ubb.search_sing%></div>
<div class="string_12" style="width:980px;margin:20px auto;line-height:30px;">
<p>支付方式：<%=ubb.query_string("Platform")%></p>
<p>订单编号：<%=ubb.query_string("dd_uid")%></p>
<p>订单金额：<%=ubb.query_string("dd_jg")%> 元</p>
<p>感谢您的购买，订单的支付状态请到<a href="usercontrolpanel.aspx?panel_url=True">会员中心</a>查看。</p>
</div>
</form>
</body>
</html>