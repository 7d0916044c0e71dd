<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_cp_pl" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>商品评论管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>商品评论管理</td></tr></table>
<p><a href="admin_cp_pl.aspx">全部评论</a> | <a href="admin_cp_pl.aspx?pl_verify=False">未审评论</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>所属商品</th><th>评论人</th><th>时间</th><th>状态</th><th>操作</th></tr>
<asp:Repeater ID="admin_cp_pl" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="cpspl_int_id" value="<%# Eval("pl_id") %>" /></td><td><a href="../Shop_Text.aspx?cp_id=<%# Eval("pl_uid") %>" target="_blank"><%# Eval("pl_nr") %></a></td>
<td><%# Eval("pl_user_name") %></td><td><%# Eval("pl_shijian") %></td><td><%# Eval("pl_verify") %></td>
<td><a href="admin_cp_pl_text.aspx?pl_id=<%# Eval("pl_id") %>">查看</a> | <a href="admin_cp_pl_hf.aspx?pl_id=<%# Eval("pl_id") %>">回复</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="6"><asp:Button ID="cppl_quantity_verify" runat="server" Text="审核选中" /> <asp:Button ID="cppl_quantity_notverify" runat="server" Text="取消审核" /> <asp:Button ID="cppl_quantity_delete" runat="server" Text="删除选中" /></td></tr>
<tr><td colspan="6"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
