<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_cp_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>商品子分类</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>商品子分类</td></tr></table>
<table class="admintable" width="100%">
<% If ubb.query_string("admin_url") = "upzlei" Then %>
<tr><td width="100">上级分类：</td><td><asp:DropDownList ID="up_cp_flei" runat="server"></asp:DropDownList></td></tr>
<tr><td>分类名称：</td><td><asp:TextBox ID="up_cp_zlei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> * 排序：<asp:TextBox ID="up_cp_zlei_px" runat="server" CssClass="lvsetext50x22"></asp:TextBox> *</td></tr>
<tr><td>调用编号：</td><td><asp:TextBox ID="up_cp_lei_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>附加表单：</td><td><asp:DropDownList ID="up_cp_zlei_annex" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="False">不使用附加表单</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>导航显示：</td><td><asp:DropDownList ID="up_cp_lei_navcatgory" runat="server"></asp:DropDownList> 排序：<asp:TextBox ID="up_navcatgory_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="up_cp_zlei_ok" runat="server" Text="修改" /> <asp:Label ID="up_cp_zlei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% Else %>
<tr><td width="100">上级分类：</td><td><asp:TextBox ID="add_cp_flei_bt" runat="server" CssClass="lvsetext150x22" ReadOnly="True"></asp:TextBox> 编号<asp:TextBox ID="add_cp_flei_id" runat="server" CssClass="lvsetext50x22" ReadOnly="True"></asp:TextBox></td></tr>
<tr><td>分类名称：</td><td><asp:TextBox ID="add_cp_zlei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> * 排序：<asp:TextBox ID="add_cp_zlei_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox> *</td></tr>
<tr><td>调用编号：</td><td><asp:TextBox ID="add_cp_lei_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>附加表单：</td><td><asp:DropDownList ID="add_cp_zlei_annex" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="False">不使用附加表单</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>导航显示：</td><td><asp:DropDownList ID="add_cp_lei_navcatgory" runat="server"></asp:DropDownList> 排序：<asp:TextBox ID="add_navcatgory_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="add_cp_zlei_ok" runat="server" Text="添加" /> <asp:Label ID="add_cp_zlei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% End If %>
</table>
</form>
</body>
</html>
