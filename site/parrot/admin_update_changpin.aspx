<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_update_cp" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>修改商品</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>修改商品</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">商品分类：</td><td><asp:DropDownList ID="up_cp_lei" runat="server" AutoPostBack="True"></asp:DropDownList> <asp:DropDownList ID="up_cp_zlei" runat="server" AutoPostBack="True" Visible="False"></asp:DropDownList> *</td></tr>
<tr><td>品牌：</td><td><asp:DropDownList ID="up_cp_pp_lei" runat="server" AutoPostBack="True"></asp:DropDownList> <asp:DropDownList ID="up_cp_pp_zlei" runat="server" Visible="False"></asp:DropDownList></td></tr>
<tr><td>商品名称：</td><td><asp:TextBox ID="up_cp_name" runat="server" CssClass="lvsetext440x22"></asp:TextBox> *</td></tr>
<tr><td>商品图片：</td><td><asp:Image ID="up_cp_img" runat="server" Width="90" /> <asp:TextBox ID="up_cp_image_url" runat="server" CssClass="lvsetext150x22" ReadOnly="True"></asp:TextBox> 更换：<asp:FileUpload ID="up_cp_image" runat="server" /></td></tr>
<tr><td>价格：</td><td><asp:TextBox ID="up_cp_jg" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 运费：<asp:TextBox ID="up_cp_yf" runat="server" CssClass="lvsetext50x22"></asp:TextBox> <asp:CheckBox ID="up_cp_tj" runat="server" Text="特价" /> <asp:TextBox ID="up_cp_tjjg" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
<tr><td>库存：</td><td><asp:TextBox ID="up_cp_ss" runat="server" CssClass="lvsetext150x22"></asp:TextBox> 成色：<asp:DropDownList ID="up_cp_cs" runat="server"><asp:ListItem>全新</asp:ListItem><asp:ListItem>标准款</asp:ListItem><asp:ListItem>二手</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>简介：</td><td><asp:TextBox ID="up_cp_bz" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>属性：</td><td><asp:CheckBox ID="up_cp_zt" runat="server" Text="推荐" /> <asp:CheckBox ID="up_cp_newzt" runat="server" Text="新品" /> <asp:CheckBox ID="up_cp_goodzt" runat="server" Text="精品" /> <asp:CheckBox ID="up_cp_hotzt" runat="server" Text="热卖" /> <asp:CheckBox ID="up_cp_vipdz" runat="server" Text="会员打折" /></td></tr>
<tr><td>外部购买链接：</td><td><asp:TextBox ID="up_shop_url" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>关键词：</td><td><asp:TextBox ID="up_cp_keywords" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>描述：</td><td><asp:TextBox ID="up_cp_description" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<asp:Label ID="shop_annex_string" runat="server" Visible="False"></asp:Label>
<% If shop_annex_string.Text <> "" Then
Dim vals As New System.Collections.Generic.Dictionary(Of String, String)
For Each p As String In up_cp_dt.Rows(0)("cp_annex").ToString().Split("‖"c)
If p.Contains("∷") Then vals(p.Split("∷"c)(0)) = p.Split("∷"c)(1)
Next
Dim fs() As String = shop_annex_string.Text.Split("|"c)
For i As Integer = 0 To fs.Length - 1
Dim f() As String = (fs(i) & ",,,,").Split(","c) %>
<tr><td><%= f(0) %>：</td><td><%= form_replace_text(f(1), f(2), f(3), i, f(4), If(vals.ContainsKey(f(0)), vals(f(0)), "")) %></td></tr>
<% Next
End If %>
<tr><td>商品介绍：</td><td><asp:TextBox ID="up_cp_nr" runat="server" TextMode="MultiLine" Rows="15" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:CheckBox ID="loadwebfile" runat="server" Text="保存远程图片到本站" /></td></tr>
<tr><td></td><td><asp:Button ID="up_cp_ok" runat="server" Text="保存修改" /> <asp:Label ID="up_cp_ts" runat="server" ForeColor="Red"></asp:Label> <a href="admin_changpin.aspx">返回商品管理</a></td></tr>
</table>
</form>
</body>
</html>
