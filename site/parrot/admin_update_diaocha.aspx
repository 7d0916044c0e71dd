<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_update_diaocha" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>修改调查选项</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>修改调查选项</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">选项编号：</td><td><asp:TextBox ID="up_dc_id" runat="server" ReadOnly="True" Width="60"></asp:TextBox></td></tr>
<tr><td>选项名称：</td><td><asp:TextBox ID="up_dc_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="up_dc_ok" runat="server" Text="修改" /> <asp:Label ID="up_dc_ts" runat="server" ForeColor="Red"></asp:Label> <a href="admin_diaocha.aspx">返回</a></td></tr>
</table>
</form>
</body>
</html>
