<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_add_cp_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>商品分类管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
<script src="js/popup.js" type="text/javascript"></script>
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>商品分类管理</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">分类名称：</td><td><asp:TextBox ID="add_cp_lei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> * 排序：<asp:TextBox ID="add_cp_lei_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox> *</td></tr>
<tr><td>分类图标：</td><td><asp:TextBox ID="add_cp_lei_photo" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>分类广告图片：</td><td><asp:TextBox ID="add_cp_lei_guanggao" runat="server" CssClass="lvsetext440x22"></asp:TextBox> <asp:RadioButtonList ID="add_cp_lei_gg_img_showmap" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">显示</asp:ListItem><asp:ListItem Value="False" Selected="True">不显示</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>分类广告文字：</td><td><asp:TextBox ID="add_cp_lei_guanggao_text" runat="server" TextMode="MultiLine" Rows="3" Width="90%"></asp:TextBox></td></tr>
<tr><td>调用编号：</td><td><asp:TextBox ID="add_cp_lei_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox> 分类组：<asp:TextBox ID="add_cp_lei_category" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>附加表单：</td><td><asp:DropDownList ID="add_cp_lei_annex" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="False">不使用附加表单</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>导航显示：</td><td><asp:DropDownList ID="add_cp_lei_navcatgory" runat="server"></asp:DropDownList> 导航排序：<asp:TextBox ID="add_navcatgory_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="add_cp_lei_ok" runat="server" Text="添加分类" /> <asp:Button ID="up_cp_lei_ok" runat="server" Text="修改分类" Enabled="False" /> <asp:Label ID="add_cp_lei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>选</th><th>编号</th><th>分类 / 子分类</th><th>排序</th><th>调用编号</th><th>首页</th><th>状态</th><th>操作</th></tr>
<% For Each r As System.Data.DataRow In cp_lei_tb.Rows %>
<tr><td><input type="checkbox" name="the_checkbox" value="<%= r("cp_lei_id") %>" /></td><td><a name="nameid<%= r("cp_lei_id") %>"></a><%= r("cp_lei_id") %></td><td><b><%= r("cp_lei_bt") %></b>
<% For Each z As System.Data.DataRow In ubb.tables("select cp_lei_id,cp_lei_bt,cp_lei_verify from wn_cp_lei where cp_lei_fid=" & r("cp_lei_id") & " order by cp_lei_px asc").Rows %>
<br /><input type="checkbox" name="the_checkbox" value="<%= z("cp_lei_id") %>" />┣ <%= z("cp_lei_bt") %> [<%= z("cp_lei_verify") %>] <a href="javascript:ShowHtmlString(600,300,'admin_cp_lei.aspx?admin_url=upzlei&amp;zleiid=<%= z("cp_lei_id") %>','修改子分类');">修改</a> <a href="admin_add_changpin_lei.aspx?admin_url=lei_delete&amp;leiid=<%= z("cp_lei_id") %>" onclick="return confirm('确认删除此分类？');">删除</a>
<% Next %></td><td><%= r("cp_lei_px") %></td><td><%= r("cp_lei_jsnumber") %></td>
<td><% If CBool(r("cp_lei_index")) Then %><a href="admin_add_changpin_lei.aspx?index=False&amp;index_id=<%= r("cp_lei_id") %>">是</a><% Else %><a href="admin_add_changpin_lei.aspx?index=True&amp;index_id=<%= r("cp_lei_id") %>">否</a><% End If %></td><td><%= r("cp_lei_verify") %></td>
<td><a href="javascript:ShowHtmlString(600,300,'admin_cp_lei.aspx?admin_url=add&amp;fleiid=<%= r("cp_lei_id") %>','添加子分类');">添加子分类</a> | <a href="admin_add_changpin_lei.aspx?admin_url=uplei&amp;leiid=<%= r("cp_lei_id") %>">修改</a> | <a href="admin_add_changpin_lei.aspx?admin_url=lei_delete&amp;leiid=<%= r("cp_lei_id") %>" onclick="return confirm('删除分类将同时删除其子分类，确认？');">删除</a></td></tr>
<% Next %>
<tr><td colspan="8"><asp:Button ID="cp_lei_quantity_show_true" runat="server" Text="显示选中" /> <asp:Button ID="cp_lei_quantity_show_false" runat="server" Text="隐藏选中" /></td></tr>
</table>
</form>
</body>
</html>
