<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_news" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>文章管理</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>文章管理</b></div>
<div style="margin:8px">标题：<asp:TextBox ID="new_sou_bt" runat="server" Width="150" /> 分类：<asp:DropDownList ID="new_sou_lei" runat="server" /> <input type="button" value="搜索" onclick="location.href='user_news.aspx?sou='+encodeURIComponent(document.getElementById('new_sou_bt').value)+'&amp;sou_flei='+document.getElementById('new_sou_lei').value;" /></div>
<table cellpadding="4" border="1" style="margin:8px;border-color:#ccc;width:98%">
<tr style="background:#f5f5f5"><th>选择</th><th>标题</th><th>分类</th><th>状态</th><th>发表时间</th><th>操作</th></tr>
<asp:Repeater ID="data_new_data" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="news_int_id" value="<%# Eval("new_id") %>" /></td>
<td><a href="../news_text.aspx?new_id=<%# Eval("new_id") %>" target="_blank"><%# ubb.news_bt_color(Eval("new_bt"), Eval("new_bt_color")) %></a><%# IIf(Eval("new_top"), " <span style=""color:red"">[置顶至 " & Eval("new_toptime") & "]</span>", "") %><%# IIf(Eval("new_tw"), " [图]", "") %></td>
<td><%# Eval("new_catgory") %></td><td><%# Eval("new_verify") %></td><td><%# Eval("new_shijian") %></td>
<td><a href="user_up_news.aspx?update_id=<%# Eval("new_id") %>&amp;<%= url_string %>">编辑</a> | <a href="user_news_topred.aspx?news_id=<%# Eval("new_id") %>">置顶</a></td></tr>
</ItemTemplate></asp:Repeater>
</table>
<div style="margin:8px"><asp:Button ID="new_quantity_yc" runat="server" Text="隐藏选中" /> <asp:Button ID="new_quantity_xs" runat="server" Text="显示选中" /> <asp:Button ID="new_quantity_delete" runat="server" Text="删除选中" /> <a href="user_add_news.aspx">发表文章</a></div>
<asp:Label ID="web_page" runat="server" />
</form></body>
</html>
