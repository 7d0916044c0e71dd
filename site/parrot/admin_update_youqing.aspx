<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_update_youqing" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>修改友情链接</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>修改友情链接</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">网站名称：</td><td><asp:TextBox ID="up_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>网站地址：</td><td><asp:TextBox ID="up_dz" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>链接分类：</td><td><asp:DropDownList ID="up_lei" runat="server"></asp:DropDownList></td></tr>
<tr><td></td><td><asp:Button ID="up_ok" runat="server" Text="保存修改" /> <asp:Label ID="up_ts" runat="server" ForeColor="Red"></asp:Label> <a href="admin_youqing.aspx">返回链接管理</a></td></tr>
</table>
</form>
</body>
</html>
