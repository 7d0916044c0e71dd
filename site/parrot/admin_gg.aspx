<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_gg" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>广告管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>广告管理</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">显示位置：</td><td><asp:DropDownList ID="add_gg_wz" runat="server"></asp:DropDownList></td></tr>
<tr><td>广告方式：</td><td><asp:DropDownList ID="add_gg_fs" runat="server"><asp:ListItem Value="photo">图片</asp:ListItem><asp:ListItem Value="html">Html代码</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>图片路径：</td><td><asp:TextBox ID="add_gg_page" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>链接地址：</td><td><asp:TextBox ID="add_gg_url" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>广告说明：</td><td><asp:TextBox ID="add_gg_sm" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>排序：</td><td><asp:TextBox ID="add_gg_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox></td></tr>
<tr><td>调用编号：</td><td><asp:TextBox ID="add_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>Html代码：</td><td><asp:TextBox ID="add_gg_html" runat="server" TextMode="MultiLine" Rows="6" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="add_gg_ok" runat="server" Text="添加广告" /> <asp:Button ID="up_gg_ok" runat="server" Text="修改广告" Enabled="False" /> <asp:Label ID="add_gg_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
<table class="admintable" width="100%">
<tr><th>选</th><th>位置</th><th>方式</th><th>说明</th><th>图片/链接</th><th>排序</th><th>调用编号</th><th>状态</th><th>操作</th></tr>
<asp:Repeater ID="data_gg" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="gg_int_id" value="<%# Eval("gg_id") %>" /></td><td><%# Eval("gg_wz") %></td><td><%# Eval("gg_fs") %></td><td><%# Eval("gg_sm") %></td>
<td><%# Eval("gg_page") %><br /><%# Eval("gg_url") %></td><td><%# Eval("gg_px") %></td><td><%# Eval("gg_jsnumber") %></td><td><%# Eval("gg_look") %></td>
<td><a href="admin_gg.aspx?up_id=<%# Eval("gg_id") %>&amp;up_gg=True">修改</a></td></tr>
<tr><td></td><td colspan="8"><%# Server.HtmlEncode(Eval("gg_html").ToString()) %></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="9"><asp:Button ID="gg_quantity_notverify" runat="server" Text="显示选中" /> <asp:Button ID="gg_quantity_verify" runat="server" Text="隐藏选中" /> <asp:Button ID="gg_quantity_delete" runat="server" Text="删除选中" OnClientClick="return confirm('确认删除选中的广告？');" /> <a href="admin_gg.aspx">新增广告</a></td></tr>
</table>
</form>
</body>
</html>
