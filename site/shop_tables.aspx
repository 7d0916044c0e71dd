<%@ Page Language="vb" AutoEventWireup="false" Inherits="Shop_Tables" %><!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"><html xmlns="http://www.w3.org/1999/xhtml" runat="server">
<head>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<title>商品列表 - <%=ubb.xml_tables("web_config.xml", "pz_name")%> - <%=Slogan%></title>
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
<iframe src="web_aspx/web_shop_randomtable.aspx" width="230px" height="422px" scrolling="No" frameborder="0"></iframe>
</div>
<div style="float:right;width:740px;">
<asp:PlaceHolder ID="UserControlV9" runat="server"></asp:PlaceHolder>
</div>
<div style="clear:both;"></div>
</div>
</form>
</body>
</html>