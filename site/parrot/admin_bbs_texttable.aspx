<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_bbs_texttable" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>论坛主题管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>论坛主题管理</td></tr></table>
<p>板块：<asp:DropDownList ID="bbs_lei" runat="server" onchange="if(this.value!='False')location.href='admin_bbs_texttable.aspx?select_lei='+this.value;"></asp:DropDownList> <a href="admin_bbs_texttable.aspx">全部主题</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>主题</th><th>作者</th><th>发表时间</th><th>置顶</th><th>精华</th></tr>
<asp:Repeater ID="bbs_Repeater" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="bbs_int_id" value="<%# Eval("bbs_text_id") %>" /></td><td><a href="../BBS_Text.aspx?text_id=<%# Eval("bbs_text_id") %>" target="_blank"><%# Eval("bbs_text_title") %></a></td>
<td><%# Eval("bbs_text_user_uid") %></td><td><%# Eval("bbs_text_time") %></td><td><%# Eval("bbs_text_top") %></td><td><%# Eval("bbs_text_essence") %></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="6"><asp:Button ID="bbs_quantity_top" runat="server" Text="置顶" /> <asp:Button ID="bbs_quantity_qxtop" runat="server" Text="取消置顶" /> <asp:Button ID="bbs_quantity_essence" runat="server" Text="设为精华" /> <asp:Button ID="bbs_quantity_qxessence" runat="server" Text="取消精华" /> <asp:Button ID="bbs_quantity_delete" runat="server" Text="删除选中" /></td></tr>
<tr><td colspan="6"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
