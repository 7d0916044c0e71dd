<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_form_table" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>表单提交记录</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>表单提交记录</td></tr></table>
<p><a href="admin_form.aspx">返回表单列表</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>编号</th><th>提交内容</th><th>提交时间</th><th>操作</th></tr>
<asp:Repeater ID="form_repeater" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="formspl_int_id" value="<%# Eval("form_text_id") %>" /></td><td><%# Eval("form_text_id") %></td><td><%# Server.HtmlEncode(congrol_textcount(Eval("form_text_text").ToString())) %></td><td><%# Eval("form_tex_shijian") %></td>
<td><a href="admin_form_texts.aspx?form_id=<%# Eval("form_text_uid") %>&amp;from_text_id=<%# Eval("form_text_id") %>">查看</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="5"><asp:Button ID="form_quantity_delete" runat="server" Text="删除选中" OnClientClick="return confirm('确认删除选中的记录？');" /></td></tr>
<tr><td colspan="5"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
