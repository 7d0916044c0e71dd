<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_new_diaocha" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>文章投票管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>文章投票管理</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">新投票项目：</td><td><asp:TextBox ID="wn_dc_bt" runat="server" CssClass="lvsetext150x22" MaxLength="16"></asp:TextBox> <asp:Button ID="wn_dc_ok" runat="server" Text="添加" /> <asp:Label ID="wn_dc_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>编号</th><th>投票项目 / 选项（票数）</th><th>操作</th></tr>
<% For Each r As System.Data.DataRow In new_dc_tb.Rows %>
<tr><td><%= r("wn_dc_id") %></td><td><b><%= r("wn_dc_bt") %></b>
<% For Each o As System.Data.DataRow In ubb.tables("select wn_dc_id,wn_dc_bt,wn_dc_int from wn_new_dc where wn_dc_fid=" & r("wn_dc_id") & " order by wn_dc_id asc").Rows %>
<br />· <%= o("wn_dc_bt") %>（<%= o("wn_dc_int") %>） <a href="admin_upnew_diaocha.aspx?admin_url=up_new_dc&amp;id=<%= o("wn_dc_id") %>">修改</a> <a href="admin_new_diaocha.aspx?url=deletes&amp;fid=<%= o("wn_dc_id") %>" onclick="return confirm('确认删除此选项？');">删除</a>
<% Next %></td>
<td><a href="admin_upnew_diaocha.aspx?fid=<%= r("wn_dc_id") %>">添加选项</a> | <a href="admin_upnew_diaocha.aspx?admin_url=up_new_dc&amp;id=<%= r("wn_dc_id") %>">修改</a> | <a href="admin_new_diaocha.aspx?url=over&amp;id=<%= r("wn_dc_id") %>" onclick="return confirm('确认清零此投票？');">清零</a> | <a href="admin_new_diaocha.aspx?url=delete&amp;id=<%= r("wn_dc_id") %>" onclick="return confirm('确认删除此投票及其选项？');">删除</a></td></tr>
<% Next %>
</table>
</form>
</body>
</html>
