<%@ Page Language="vb" AutoEventWireup="false" Inherits="Shop_Text" %><!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"><html xmlns="http://www.w3.org/1999/xhtml" runat="server">
<head>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<title><%=Slogan%> - <%=ubb.xml_tables("web_config.xml", "pz_name")%></title>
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
<div class="string_12" style="width:980px;margin:8px auto;">当前位置：<a href="index.aspx">首页</a> > <%=ubb.search_sing%><span style="float:right;"><%Server.Execute("web_aspx/web_shoptrolley.aspx")%></span></div>
<div style="width:980px;margin:0 auto;">
<div style="float:left;width:230px;">
<asp:PlaceHolder ID="UserControlU5" runat="server"></asp:PlaceHolder>
<asp:PlaceHolder ID="UserControlW7" runat="server"></asp:PlaceHolder>
</div>
<div style="float:right;width:740px;">
<table width="100%" border="0" cellspacing="0" cellpadding="5" class="string_12">
<tr><td width="200" rowspan="4"><img src="<%=ShopImage%>" width="180" alt="<%=Slogan%>" /></td><td><strong><%=Slogan%></strong></td></tr>
<tr><td>商品货号：<%=ShopnNumber%></td></tr>
<tr><td>商品价格：<span class="string_12_FF0000_bold">￥<%=ShopPrice%></span>　运费：<%=ShopFreight%></td></tr>
<tr><td><a href="<%=Shop_Goods%>">立即购买</a>　<a href="shoptrolley.aspx?cp_id=<%=ubb.query_string("cp_id")%>">加入购物车</a></td></tr>
</table>
<asp:PlaceHolder ID="UserControlX9" runat="server"></asp:PlaceHolder>
<div class="string_12" style="margin-top:10px;"><strong>商品介绍</strong><hr /><%=ShopText%></div>
<iframe src="web_aspx/web_cp_pl_text.aspx?cp_id=<%=ubb.query_string("cp_id")%>" width="100%" height="420" scrolling="auto" frameborder="0"></iframe>
</div>
<div style="clear:both;"></div>
</div>
</form>
</body>
</html>