<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_web_news_gather_action" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>执行文章采集</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>执行文章采集</td></tr></table>
<p align="center"><asp:Image ID="caiji_img" runat="server" /> <asp:Label ID="caiji_ts" runat="server"></asp:Label></p>
<p align="center"><a href="admin_news_gather_tables.aspx">返回采集规则</a></p>
</form>
</body>
</html>
