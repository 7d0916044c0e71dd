<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_add_cp_pp_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>品牌分类管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
<script src="js/popup.js" type="text/javascript"></script>
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>品牌分类管理</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">品牌名称：</td><td><asp:TextBox ID="add_cp_pp_lei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> *</td></tr>
<tr><td>品牌图标：</td><td><asp:TextBox ID="add_cp_pp_lei_photo" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>排序：</td><td><asp:TextBox ID="add_cp_pp_lei_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox> *</td></tr>
<tr><td></td><td><asp:Button ID="add_cp_pp_lei_ok" runat="server" Text="添加品牌" /><asp:Button ID="up_cp_pp_lei_ok" runat="server" Text="修改品牌" Visible="False" /> <asp:Label ID="add_cp_pp_lei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>编号</th><th>品牌 / 子品牌</th><th>排序</th><th>操作</th></tr>
<% For Each r As System.Data.DataRow In cp_pp_lei_tb.Rows %>
<tr><td><%= r("cp_pp_lei_id") %></td><td><b><%= r("cp_pp_lei_bt") %></b>
<% For Each z As System.Data.DataRow In ubb.tables("select cp_pp_lei_id,cp_pp_lei_bt from wn_cp_pp_lei where cp_pp_lei_fid=" & r("cp_pp_lei_id") & " order by cp_pp_lei_px asc").Rows %>
<br />┣ <%= z("cp_pp_lei_bt") %> <a href="javascript:ShowHtmlString(500,260,'admin_cp_pp_lei.aspx?admin_url=upzlei&amp;zleiid=<%= z("cp_pp_lei_id") %>','修改子品牌');">修改</a> <a href="admin_add_changpin_pp_lei.aspx?admin_url=lei_delete&amp;leiid=<%= z("cp_pp_lei_id") %>" onclick="return confirm('确认删除此品牌？');">删除</a>
<% Next %></td><td><%= r("cp_pp_lei_px") %></td>
<td><a href="javascript:ShowHtmlString(500,260,'admin_cp_pp_lei.aspx?admin_url=add&amp;fleiid=<%= r("cp_pp_lei_id") %>','添加子品牌');">添加子品牌</a> | <a href="admin_add_changpin_pp_lei.aspx?admin_url=uplei&amp;leiid=<%= r("cp_pp_lei_id") %>">修改</a> | <a href="admin_add_changpin_pp_lei.aspx?admin_url=lei_delete&amp;leiid=<%= r("cp_pp_lei_id") %>" onclick="return confirm('删除品牌将同时删除其子品牌，确认？');">删除</a></td></tr>
<% Next %>
</table>
</form>
</body>
</html>
