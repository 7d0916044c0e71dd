<%@ Page Language="vb" AutoEventWireup="false" Inherits="User_Login" %><!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"><html xmlns="http://www.w3.org/1999/xhtml" runat="server">
<head>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<title>会员登录 - <%=Slogan%> - <%=ubb.xml_tables("web_config.xml", "pz_name")%></title>
<meta name="keywords" content="<%=Keywords%>" />
<meta name="description" content="<%=Description%>" />
<link href="web_css/bj_body.css" rel="stylesheet" type="text/css"/>
<link href="web_css/body.css" rel="stylesheet" type="text/css"/>
<link href="web_css/string.css" rel="stylesheet" type="text/css"/>
<link href="web_css/button.css" rel="stylesheet" type="text/css"/>
<link href="web_css/textbox.css" rel="stylesheet" type="text/css"/>
<style type="text/css">.w{width:980px;margin:8px auto;overflow:hidden}</style>
</head>
<body>
<form id="form1" runat="server">
<div class="w"><a href="index.aspx"><img src="<%=ubb.xml_tables("web_config.xml", "pz_logo")%>" alt="<%=ubb.xml_tables("web_config.xml", "pz_name")%>" /></a></div>
<div class="w"><iframe marginheight="0" src="web_aspx/web_user_login.aspx?urlfrom=<%=System.Web.HttpUtility.UrlEncode(Request.Url.ToString)%>" frameborder="0" width="980" height="29" marginwidth="0" scrolling="no"></iframe></div>
<div class="w string_12">当前位置：<a href="index.aspx">首页</a> > <%=ubb.search_sing%></div>
<div class="w"><asp:PlaceHolder ID="UserControlZ1" runat="server"></asp:PlaceHolder></div>
</form>
</body>
</html>