<%@ Page Language="vb" AutoEventWireup="false" Inherits="usercontrolpanel" %><!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"><html xmlns="http://www.w3.org/1999/xhtml" runat="server">
<head>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<title>会员中心 - <%=ubb.xml_tables("web_config.xml", "pz_name")%> - <%=Slogan%></title>
<meta name="keywords" content="<%=Keywords%>" />
<meta name="description" content="<%=Description%>" />
<link href="web_css/body.css" rel="stylesheet" type="text/css"/><link href="web_css/button.css" rel="stylesheet" type="text/css"/><link href="web_css/string.css" rel="stylesheet" type="text/css"/><link href="web_css/textbox.css" rel="stylesheet" type="text/css"/><link href="web_css/bj_body.css" rel="stylesheet" type="text/css"/>
</head>
<body>
<form id="form1" runat="server">
<div style="width:980px;margin:0 auto">
<div style="height:60px"><a href="index.aspx"><img src="<%=ubb.xml_tables("web_config.xml", "pz_logo")%>" alt="<%=ubb.xml_tables("web_config.xml", "pz_name")%>" /></a></div>
<asp:PlaceHolder ID="Navigation1" runat="server"></asp:PlaceHolder>
<iframe marginheight="0" src="web_aspx/web_user_login.aspx?urlfrom=<%=Request.Url.ToString%>" frameborder="0" width="980" height="29" marginwidth="0" scrolling="no"></iframe>
<div class="string_12" style="line-height:30px;border-bottom:1px solid #ddd">当前位置：<a href="index.aspx">首页</a> - <%=ubb.search_sing%></div>
<asp:PlaceHolder ID="Search3" runat="server"></asp:PlaceHolder>
<iframe src="<%=panel_url%>" width="100%" scrolling="No" frameborder="0" id="usercontrolpanel" style="margin-top: 5px;"></iframe><script src="web_js/web_iframe_autoheight.js"></script><script>function runResizeTask(iframename){doReSize("usercontrolpanel");setTimeout("runResizeTask()",1000);}runResizeTask();</script>
<asp:PlaceHolder ID="UserControlK5" runat="server"></asp:PlaceHolder>
</div>
</form>
</body>
</html>