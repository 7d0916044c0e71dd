<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_lytext" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>查看留言</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>查看留言</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">类别：</td><td><asp:Label ID="ly_lei" runat="server"></asp:Label></td></tr>
<tr><td>标题：</td><td><asp:Label ID="ly_bt" runat="server"></asp:Label></td></tr>
<tr><td>留言人：</td><td><asp:Label ID="ly_name" runat="server"></asp:Label></td></tr>
<tr><td>电话：</td><td><asp:Label ID="ly_dh" runat="server"></asp:Label></td></tr>
<tr><td>QQ：</td><td><asp:Label ID="ly_qq" runat="server"></asp:Label></td></tr>
<tr><td>邮箱：</td><td><asp:Label ID="ly_mail" runat="server"></asp:Label></td></tr>
<tr><td>地址：</td><td><asp:Label ID="ly_dz" runat="server"></asp:Label></td></tr>
<tr><td>时间：</td><td><asp:Label ID="ly_sj" runat="server"></asp:Label></td></tr>
<tr><td>内容：</td><td><asp:Label ID="ly_nr" runat="server"></asp:Label></td></tr>
<tr><td>回复：</td><td><asp:TextBox ID="ly_reply" runat="server" TextMode="MultiLine" Rows="6" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="message_reply_ok" runat="server" Text="保存回复" /> <a href="admin_liuyan.aspx">返回留言管理</a></td></tr>
</table>
</form>
</body>
</html>
