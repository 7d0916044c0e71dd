<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_add_changpin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>添加商品</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>添加商品</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">商品分类：</td><td><asp:DropDownList ID="add_cp_lei" runat="server" AutoPostBack="True"></asp:DropDownList> <asp:DropDownList ID="add_cp_zlei" runat="server" AutoPostBack="True" Visible="False"></asp:DropDownList> *</td></tr>
<tr><td>品牌：</td><td><asp:DropDownList ID="add_cp_pp_lei" runat="server" AutoPostBack="True"></asp:DropDownList> <asp:DropDownList ID="add_cp_pp_zlei" runat="server" Visible="False"></asp:DropDownList></td></tr>
<tr><td>商品名称：</td><td><asp:TextBox ID="add_cp_name" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 留空则用图片文件名</td></tr>
<tr><td>商品图片：</td><td><asp:FileUpload ID="add_cp_image" runat="server" /> * JPG 或 GIF</td></tr>
<tr><td>价格：</td><td><asp:TextBox ID="add_cp_jg" runat="server" CssClass="lvsetext50x22"></asp:TextBox> * 运费：<asp:TextBox ID="add_cp_yf" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> * <asp:CheckBox ID="add_cp_tj" runat="server" Text="特价" /> <asp:TextBox ID="add_cp_tjjg" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox></td></tr>
<tr><td>库存：</td><td><asp:TextBox ID="add_cp_ss" runat="server" CssClass="lvsetext150x22" Text="现货"></asp:TextBox> 成色：<asp:DropDownList ID="add_cp_cs" runat="server"><asp:ListItem>全新</asp:ListItem><asp:ListItem>标准款</asp:ListItem><asp:ListItem>二手</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>简介：</td><td><asp:TextBox ID="add_cp_bz" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>属性：</td><td><asp:CheckBox ID="add_cp_zt" runat="server" Text="推荐" /> <asp:CheckBox ID="add_cp_newzt" runat="server" Text="新品" /> <asp:CheckBox ID="add_cp_goodzt" runat="server" Text="精品" /> <asp:CheckBox ID="add_cp_hotzt" runat="server" Text="热卖" /> <asp:CheckBox ID="add_cp_vipdz" runat="server" Text="会员打折" /></td></tr>
<tr><td>外部购买链接：</td><td><asp:TextBox ID="add_shop_url" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>关键词：</td><td><asp:TextBox ID="add_cp_keywords" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>描述：</td><td><asp:TextBox ID="add_cp_description" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<asp:Label ID="shop_annex_string" runat="server" Visible="False"></asp:Label>
<% If shop_annex_string.Text <> "" Then
Dim fs() As String = shop_annex_string.Text.Split("|"c)
For i As Integer = 0 To fs.Length - 1
Dim f() As String = (fs(i) & ",,,,").Split(","c) %>
<tr><td><%= f(0) %>：</td><td><%= form_replace_text(f(1), f(2), f(3), i, f(4)) %></td></tr>
<% Next
End If %>
<tr><td>商品介绍：</td><td><asp:TextBox ID="add_cp_nr" runat="server" TextMode="MultiLine" Rows="15" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:CheckBox ID="loadwebfile" runat="server" Text="保存远程图片到本站" /></td></tr>
<tr><td></td><td><asp:Button ID="add_cp_ok" runat="server" Text="添加商品" /> <asp:Label ID="add_cp_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
