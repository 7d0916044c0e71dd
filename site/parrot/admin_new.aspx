<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_new" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>文章管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>文章管理</td></tr></table>
<p>分类：<asp:DropDownList ID="new_sou_lei" runat="server"></asp:DropDownList> 标题：<asp:TextBox ID="new_sou_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox>
<input type="button" value="搜索" onclick="location.href='admin_new.aspx?sou='+encodeURIComponent(document.getElementById('new_sou_bt').value)+'&amp;sou_flei='+document.getElementById('new_sou_lei').value;" /></p>
<p><a href="admin_new.aspx">全部</a> | <a href="admin_new.aspx?<%= url_string %>&amp;new_zt=Top">置顶</a> | <a href="admin_new.aspx?<%= url_string %>&amp;new_zt=Flash">幻灯片</a> | <a href="admin_new.aspx?<%= url_string %>&amp;new_zt=Image">图片</a> | <a href="admin_new.aspx?<%= url_string %>&amp;new_zt=Bbs">开放评论</a> | <a href="admin_new.aspx?<%= url_string %>&amp;new_zt=Verify">已审</a> | <a href="admin_add_new.aspx">添加文章</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>编号</th><th>标题</th><th>分类标签</th><th>作者</th><th>点击</th><th>时间</th><th>审核</th><th>属性</th><th>操作</th></tr>
<asp:Repeater ID="data_new_data" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="news_int_id" value="<%# Eval("new_id") %>" /></td><td><%# Eval("new_id") %></td>
<td><a href="admin_newtext.aspx?new_id=<%# Eval("new_id") %>" style="color:<%# Eval("new_bt_color") %>"><%# Eval("new_bt") %></a><%# If(Eval("new_url").ToString() <> "False", " [外链]", "") %></td>
<td><%# Eval("new_catgory") %></td><td><%# Eval("new_Author") %></td><td><%# Eval("new_paihang") %></td><td><%# Eval("new_shijian") %></td><td><%# Eval("new_verify") %></td>
<td><%# If(CBool(Eval("new_top")), "顶 ", "") %><%# If(CBool(Eval("new_ghost")), "幻 ", "") %><%# If(CBool(Eval("new_tw")), "图 ", "") %><%# If(CBool(Eval("new_pl")), "评 ", "") %><%# If(Eval("new_image").ToString() <> "False", "[" & Eval("new_image").ToString() & "]", "") %> <%# Eval("new_toptime") %></td>
<td><a href="admin_update_new.aspx?update_id=<%# Eval("new_id") %>&amp;<%# url_string %>&amp;new_zt=<%# ubb.query_string("new_zt") %>&amp;page_ye=<%# ubb.query_string("page_ye") %>">修改</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="10"><asp:Button ID="new_quantity_verify" runat="server" Text="审核" /> <asp:Button ID="new_quantity_notverify" runat="server" Text="取消审核" /> <asp:Button ID="new_quantity_top" runat="server" Text="置顶" /> <asp:Button ID="new_quantity_qxtop" runat="server" Text="取消置顶" /> <asp:Button ID="new_quantity_ghostON" runat="server" Text="发布到幻灯片" /> <asp:Button ID="new_quantity_ghost" runat="server" Text="撤消幻灯片" /> <asp:Button ID="new_quantity_pl_True" runat="server" Text="开放评论" /> <asp:Button ID="new_quantity_pl_False" runat="server" Text="关闭评论" /> <asp:Button ID="new_quantity_delete" runat="server" Text="删除" /></td></tr>
<tr><td colspan="10">转移到分类：<asp:DropDownList ID="new_quantity_lei" runat="server"></asp:DropDownList> <asp:Button ID="new_quantity_up" runat="server" Text="转移" />
　点击数：<asp:DropDownList ID="new_paihang_strings" runat="server"><asp:ListItem>+</asp:ListItem><asp:ListItem>-</asp:ListItem></asp:DropDownList><asp:TextBox ID="new_paihang_string" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> <asp:Button ID="new_quantity_paihang" runat="server" Text="修改点击" /></td></tr>
<tr><td colspan="10">按日期删除：<asp:TextBox ID="delete_newstimeA" runat="server" CssClass="lvsetext150x22"></asp:TextBox> 至 <asp:TextBox ID="delete_newstimeB" runat="server" CssClass="lvsetext150x22"></asp:TextBox>（yyyy-MM-dd） <asp:Button ID="delete_newbutton" runat="server" Text="删除此期间文章" OnClientClick="return confirm('确认删除此期间的全部文章？');" /></td></tr>
<tr><td colspan="10"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
