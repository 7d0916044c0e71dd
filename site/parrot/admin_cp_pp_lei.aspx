<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_cp_pp_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>子品牌</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>子品牌</td></tr></table>
<table class="admintable" width="100%">
<% If ubb.query_string("admin_url") = "upzlei" Then %>
<tr><td width="100">上级品牌：</td><td><asp:DropDownList ID="up_cp_pp_flei" runat="server"></asp:DropDownList></td></tr>
<tr><td>品牌名称：</td><td><asp:TextBox ID="up_cp_pp_zlei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> *</td></tr>
<tr><td>排序：</td><td><asp:TextBox ID="up_cp_pp_zlei_px" runat="server" CssClass="lvsetext50x22"></asp:TextBox> *</td></tr>
<tr><td></td><td><asp:Button ID="up_cp_pp_zlei_ok" runat="server" Text="修改" /> <asp:Label ID="up_cp_pp_zlei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% Else %>
<tr><td width="100">上级品牌：</td><td><asp:TextBox ID="add_cp_pp_flei_bt" runat="server" CssClass="lvsetext150x22" ReadOnly="True"></asp:TextBox> 编号<asp:TextBox ID="add_cp_pp_flei_id" runat="server" CssClass="lvsetext50x22" ReadOnly="True"></asp:TextBox></td></tr>
<tr><td>品牌名称：</td><td><asp:TextBox ID="add_cp_pp_zlei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> *</td></tr>
<tr><td>排序：</td><td><asp:TextBox ID="add_cp_pp_zlei_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox> *</td></tr>
<tr><td></td><td><asp:Button ID="add_cp_pp_zlei_ok" runat="server" Text="添加" /> <asp:Label ID="add_cp_pp_zlei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% End If %>
</table>
</form>
</body>
</html>
