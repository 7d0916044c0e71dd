<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_shop_randomtable" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head>
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>随机商品</title>
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
</head>
<body style="margin:0;">
<div class="string_12" style="width:228px;height:420px;overflow:hidden;border:1px solid <%=border%>;<%=If(bgimages = "", "", "background-image:url('" & bgimages & "');")%>">
<div style="line-height:28px;padding-left:8px;font-weight:bold;">随机推荐</div>
<% For Each r As DataRow In shop_tb.Rows
Dim href As String = ubb.a_control_href(r("cp_shop_url"), ubb.url() & "shop_text.aspx?cp_id=" & r("cp_id")) %>
<div style="float:left;width:106px;height:124px;margin:2px 4px;text-align:center;overflow:hidden;">
<a href="<%=href%>" target="_parent"><img src="<%=ubb.url()%>file_shopimages/sl/<%=r("cp_image")%>" width="80" height="80" border="0" alt="<%=r("cp_name")%>" /><br /><%=r("cp_name")%></a><br />
<span style="color:#FF0000;">￥<%=If(r("cp_tj"), r("cp_tjjg"), ubb.user_shop_jg(r("cp_jg"), "False", r("cp_vipdz")))%></span>
</div>
<% Next %>
</div>
</body>
</html>
