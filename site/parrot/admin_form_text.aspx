<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_form_text" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>表单字段</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>表单字段</td></tr></table>
<table class="admintable" width="100%">
<tr><th>字段名</th><th>类型</th><th>样式预览</th><th>操作</th></tr>
<% Dim fid As String = CLng(Val(ubb.query_string("admin_form_id"))).ToString()
Dim ff As String = ubb.tables("select form_from from wn_form where form_id=" & fid).Rows(0)("form_from").ToString()
If ff <> "" Then
Dim rs() As String = ff.Split("|"c)
For i As Integer = 0 To rs.Length - 1
Dim f() As String = (rs(i) & ",,,,").Split(","c) %>
<tr><td><%= f(0) %></td><td><%= f(1) %></td><td><%= form_replace_text(f(1), f(2), f(3), f(4)) %></td>
<td><a href="admin_form_text.aspx?admin_form_id=<%= fid %>&amp;form_text_update=True&amp;form_text=<%= Server.UrlEncode(rs(i)) %>">修改</a> | <a href="admin_form_text.aspx?admin_form_id=<%= fid %>&amp;form_text_delete=True&amp;form_text=<%= Server.UrlEncode(rs(i)) %>" onclick="return confirm('确认删除此字段？');">删除</a><% If i > 0 Then %> | <a href="admin_form_text.aspx?admin_form_id=<%= fid %>&amp;form_text_orderup=True&amp;form_text=<%= Server.UrlEncode(rs(i - 1) & "|" & rs(i) & "‖" & rs(i) & "|" & rs(i - 1)) %>">上移</a><% End If %></td></tr>
<% Next
End If %>
</table>
<table class="admintable" width="100%">
<tr><td width="120">字段名：</td><td><asp:TextBox ID="add_form_form_1" runat="server" CssClass="lvsetext150x22"></asp:TextBox> *</td></tr>
<tr><td>类型：</td><td><asp:DropDownList ID="add_form_form_2" runat="server"><asp:ListItem>文本单行</asp:ListItem><asp:ListItem>文本多行</asp:ListItem><asp:ListItem>文本密码</asp:ListItem><asp:ListItem>拉下菜单</asp:ListItem><asp:ListItem>单选菜单</asp:ListItem><asp:ListItem>多选菜单</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>宽×高（像素）：</td><td><asp:TextBox ID="add_form_form_3" runat="server" CssClass="lvsetext50x22" Text="200"></asp:TextBox> × <asp:TextBox ID="add_form_form_4" runat="server" CssClass="lvsetext50x22" Text="22"></asp:TextBox> *</td></tr>
<tr><td>选项：</td><td><asp:TextBox ID="add_form_form_5" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 菜单类型的选项，用 ; 分隔</td></tr>
<tr><td></td><td><asp:Button ID="add_form_form_ok" runat="server" Text="添加字段" /><asp:Button ID="add_form_form_up" runat="server" Text="修改字段" Visible="False" /> <a href="admin_form.aspx">返回表单列表</a></td></tr>
</table>
</form>
</body>
</html>
