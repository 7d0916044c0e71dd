<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_update_new" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>修改文章</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>修改文章</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">文章分类：</td><td><asp:DropDownList ID="up_new_lei" runat="server" AutoPostBack="True"></asp:DropDownList> <asp:DropDownList ID="update_new_catgory" runat="server"></asp:DropDownList> *</td></tr>
<tr><td>标题：</td><td><asp:TextBox ID="update_new_bt" runat="server" CssClass="lvsetext440x22"></asp:TextBox> * 颜色：<asp:TextBox ID="update_new_bt_color" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
<tr><td>图片文章：</td><td><asp:CheckBox ID="up_new_tw" runat="server" Text="带图片" /> <asp:CheckBox ID="up_new_ghost" runat="server" Text="发布到幻灯片" /></td></tr>
<asp:Label ID="up_new_image2" runat="server"></asp:Label><asp:FileUpload ID="up_new_image" runat="server" /></td></tr>
<tr><td>转向链接：</td><td><asp:TextBox ID="update_new_url" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 留空则显示正文</td></tr>
<tr><td>文章投票：</td><td><asp:DropDownList ID="new_diaocha" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="">不调用投票</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>点击数：</td><td><asp:TextBox ID="up_new_paihang" runat="server" CssClass="lvsetext50x22"></asp:TextBox> *</td></tr>
<tr><td>关键词：</td><td><asp:TextBox ID="up_new_keywords" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>描述：</td><td><asp:TextBox ID="up_new_description" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>属性：</td><td><asp:CheckBox ID="up_new_top" runat="server" Text="置顶" /> <asp:CheckBox ID="up_new_pl" runat="server" Text="允许评论" /> <asp:CheckBox ID="up_new_js" runat="server" Text="JS调用" /> <asp:CheckBox ID="up_new_jspage" runat="server" Text="正文分页" /> <asp:CheckBox ID="loadwebfile" runat="server" Text="保存远程图片" /></td></tr>
<asp:Label ID="news_annex_string" runat="server" Visible="False"></asp:Label>
<% If news_annex_string.Text <> "" Then
Dim fs() As String = news_annex_string.Text.Split("|"c)
For i As Integer = 0 To fs.Length - 1
Dim f() As String = fs(i).Split(","c) %>
<tr><td><%= f(0) %>：</td><td><%= form_replace_text(f(1), f(2), f(3), i, f(4), ubb.news_annex_item(ubb.query_string("update_id"), f(0))) %></td></tr>
<% Next
End If %>
<tr><td>附加表单样式：</td><td><asp:DropDownList ID="up_new_annex_style" runat="server"><asp:ListItem Value="">默认</asp:ListItem><asp:ListItem Value="表格">表格</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>正文：</td><td><asp:TextBox ID="update_new_nr" runat="server" TextMode="MultiLine" Rows="18" Width="98%"></asp:TextBox></td></tr>
<tr><td>付费内容：</td><td><asp:TextBox ID="up_new_browse" runat="server" TextMode="MultiLine" Rows="4" Width="98%"></asp:TextBox></td></tr>
<tr><td>浏览价格：</td><td><asp:TextBox ID="up_new_browse_jifen" runat="server" CssClass="lvsetext50x22"></asp:TextBox> <asp:DropDownList ID="up_new_browse_lei" runat="server"><asp:ListItem Value="">不收费</asp:ListItem><asp:ListItem>积分</asp:ListItem><asp:ListItem>云币</asp:ListItem></asp:DropDownList> *</td></tr>
<tr><td></td><td><asp:Button ID="update_new_ok" runat="server" Text="保存修改" /> <a href="admin_new.aspx">返回文章管理</a></td></tr>
</table>
</form>
</body>
</html>
