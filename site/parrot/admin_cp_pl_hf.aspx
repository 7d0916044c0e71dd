<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_cp_pl_hf" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>回复商品评论</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>回复商品评论</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">评论人：</td><td><asp:Label ID="pl_user_name" runat="server"></asp:Label> <asp:Label ID="pl_shijian" runat="server"></asp:Label></td></tr>
<tr><td>状态：</td><td><asp:DropDownList ID="pl_verify" runat="server"><asp:ListItem>已审</asp:ListItem><asp:ListItem>未审</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>评论内容：</td><td><asp:TextBox ID="pl_nr" runat="server" TextMode="MultiLine" Rows="6" Width="98%"></asp:TextBox></td></tr>
<tr><td>回复：</td><td><asp:TextBox ID="pl_hf" runat="server" TextMode="MultiLine" Rows="6" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="pl_hf_ok" runat="server" Text="保存回复" /> <asp:Label ID="pl_hf_ts" runat="server" ForeColor="Red"></asp:Label> <a href="admin_cp_pl.aspx">返回评论管理</a></td></tr>
</table>
</form>
</body>
</html>
