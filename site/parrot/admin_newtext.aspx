<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_newtext" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>文章预览</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
<script src="js/popup.js" type="text/javascript"></script>
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>文章预览</td></tr></table>
<h3 align="center"><asp:Label ID="new_bt" runat="server"></asp:Label></h3>
<div style="padding:10px;"><asp:Label ID="new_nr" runat="server"></asp:Label></div>
</form>
</body>
</html>
