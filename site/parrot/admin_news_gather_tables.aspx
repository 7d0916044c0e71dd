<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_news_gather_tables" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>文章采集中心</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>文章采集中心</td></tr></table>
<p><a href="admin_news_gather_add.aspx">添加采集规则</a> | <a href="admin_news_gather_replace.aspx">替换词库</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>编号</th><th>规则名称</th><th>采集网站</th><th>编码</th><th>上次采集</th><th>操作</th></tr>
<% For Each r As System.Data.DataRow In new_caiji_tb.Rows %>
<tr><td><input type="checkbox" name="new_caiji_id" value="<%= r("new_caiji_id") %>" /></td><td><%= r("new_caiji_id") %></td><td><%= r("new_caiji_name") %></td><td><%= r("new_caiji_com") %></td><td><%= r("new_caiji_charset") %></td><td><%= r("new_caiji_shijian") %></td>
<td><a href="web_news_gather_action.aspx?id=<%= r("new_caiji_id") %>">开始采集</a> | <a href="admin_news_gather_update.aspx?id=<%= r("new_caiji_id") %>">修改</a></td></tr>
<% Next %>
<tr><td colspan="7"><asp:Button ID="gather_copy" runat="server" Text="复制选中规则" /> <asp:Button ID="gg_quantity_delete" runat="server" Text="删除选中规则" /></td></tr>
</table>
</form>
</body>
</html>
