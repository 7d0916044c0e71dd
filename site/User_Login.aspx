<%@ Page Language="vb" AutoEventWireup="false" Inherits="User_Login" %><!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"><html xmlns="http://www.w3.org/1999/xhtml" runat="server">
<head>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<title>会员登录 - <%=ubb.xml_tables("web_config.xml", "pz_name")%> - <%=Slogan%></title>
<meta name="keywords" content="<%=Keywords%>" />
<meta name="description" content="<%=Description%>" />
<link href="web_css/body.css" rel="stylesheet" type="text/css"/><link href="web_css/button.css" rel="stylesheet" type="text/css"/><link href="web_css/string.css" rel="stylesheet" type="text/css"/><link href="web_css/textbox.css" rel="stylesheet" type="text/css"/><link href="web_css/bj_body.css" rel="stylesheet" type="text/css"/>
</head>
<body>
<form id="form1" runat="server">
<div style="width:980px;margin:0 auto">
<div style="height:60px"><a href="index.aspx"><img src="<%=ubb.xml_tables("web_config.xml", "pz_logo")%>" alt="<%=ubb.xml_tables("web_config.xml", "pz_name")%>" /></a></div>
<div class="string_12" style="line-height:30px;border-bottom:1px solid #ddd">当前位置：<a href="index.aspx">首页</a> - <%=ubb.search_sing%></div>
<asp:PlaceHolder ID="UserControlZ1" runat="server"></asp:PlaceHolder>
</div>
</form>
</body>
</html>