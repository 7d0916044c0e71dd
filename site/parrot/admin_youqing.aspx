<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_youqing" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>友情链接管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>友情链接管理</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">网站名称：</td><td><input type="text" name="yq_name" class="lvsetext150x22" /></td></tr>
<tr><td>网站地址：</td><td><input type="text" name="yq_dz" class="lvsetext440x22" value="http://" /></td></tr>
<tr><td>链接分类：</td><td><asp:DropDownList ID="yq_lei" runat="server"></asp:DropDownList></td></tr>
<tr><td></td><td><asp:Button ID="yq_ok" runat="server" Text="添加链接" /> <asp:Label ID="yq_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<p>搜索：<select id="s_item"><option value="yq_name">名称</option><option value="yq_dz">地址</option></select> <input type="text" id="s_sing" /> <input type="button" value="搜索" onclick="location.href='admin_youqing.aspx?select_user_item='+document.getElementById('s_item').value+'&amp;select_user_sing='+encodeURIComponent(document.getElementById('s_sing').value);" /> <a href="admin_youqing.aspx">全部链接</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>网站名称</th><th>网站地址</th><th>分类</th><th>状态</th><th>操作</th></tr>
<asp:Repeater ID="data_yq" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="yqspl_int_id" value="<%# Eval("yq_id") %>" /></td><td><%# Eval("yq_name") %></td><td><a href="<%# Eval("yq_dz") %>" target="_blank"><%# Eval("yq_dz") %></a></td>
<td><%# Eval("yq_lei") %></td><td><%# Eval("yq_verify") %></td><td><a href="admin_update_youqing.aspx?update_id=<%# Eval("yq_id") %>">修改</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="6"><asp:DropDownList ID="yq_quantity_lei" runat="server"></asp:DropDownList> <asp:Button ID="yq_quantity_uplei" runat="server" Text="转移分类" /> <asp:Button ID="yq_quantity_verify_true" runat="server" Text="审核选中" /> <asp:Button ID="yq_quantity_verify_false" runat="server" Text="取消审核" /> <asp:Button ID="yq_quantity_delete" runat="server" Text="删除选中" OnClientClick="return confirm('确认删除选中的链接？');" /></td></tr>
<tr><td colspan="6"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
