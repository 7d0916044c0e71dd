<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_upnew_diaocha" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>投票选项</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>投票选项</td></tr></table>
<table class="admintable" width="100%">
<% If ubb.query_string("admin_url") = "up_new_dc" Then %>
<tr><td width="120">修改名称：</td><td><asp:TextBox ID="up_wn_dc_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="up_wn_dc_ok" runat="server" Text="修改" /> <asp:Label ID="up_wn_dc_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% Else %>
<tr><td width="120">添加选项：</td><td><asp:TextBox ID="add_wn_dc_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="add_wn_dc_ok" runat="server" Text="添加" /> <asp:Label ID="add_wn_dc_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% End If %>
<tr><td></td><td><a href="admin_new_diaocha.aspx">返回投票管理</a></td></tr>
</table>
</form>
</body>
</html>
