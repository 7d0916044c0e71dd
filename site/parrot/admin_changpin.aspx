<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_changpin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>商品管理</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
<script src="js/popup.js" type="text/javascript"></script>
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>商品管理</td></tr></table>
<asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
<%= Print %>
<p>分类：<asp:DropDownList ID="cp_sou_lei" runat="server" onchange="location.href='admin_changpin.aspx?sou_flei='+this.value;"></asp:DropDownList> <asp:DropDownList ID="cp_sou_zlei" runat="server"></asp:DropDownList>
名称/货号：<asp:TextBox ID="cp_sou_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox>
<input type="button" value="搜索" onclick="var z=document.getElementById('cp_sou_zlei');location.href='admin_changpin.aspx?sou='+encodeURIComponent(document.getElementById('cp_sou_bt').value)+'&amp;sou_flei='+document.getElementById('cp_sou_lei').value+'&amp;sou_zlei='+(z?z.value:'');" />
排序：<a href="admin_changpin.aspx?<%= url_string %>">最新</a> | <a href="admin_changpin.aspx?<%= url_string %>&amp;sou_px=cp_jg">价格</a> | <a href="admin_changpin.aspx?<%= url_string %>&amp;sou_px=cp_zt_px">推荐</a> | <a href="admin_add_changpin.aspx">添加商品</a> | <a href="admin_peizhi_changpin.aspx">文章与商城设置</a></p>
<table class="admintable" width="100%">
<tr><th>选</th><th>图片</th><th>商品名称</th><th>价格</th><th>特价</th><th>推荐</th><th>新品</th><th>精品</th><th>热卖</th><th>会员打折</th><th>状态</th><th>操作</th></tr>
<asp:Repeater ID="data_cp" runat="server"><ItemTemplate>
<tr><td><input type="checkbox" name="cp_int_id" value="<%# Eval("cp_id") %>" /></td><td><img src="../file_shopimages/sl/<%# Eval("cp_image") %>" width="50" alt="" /></td>
<td><a href="../Shop_Text.aspx?cp_id=<%# Eval("cp_id") %>" target="_blank"><%# Eval("cp_name") %></a></td><td><%# Eval("cp_jg") %></td><td><%# If(CBool(Eval("cp_tj")), Eval("cp_tjjg").ToString(), "否") %></td>
<td><%# If(CBool(Eval("cp_zt")), "是", "否") %></td><td><%# If(CBool(Eval("cp_newzt")), "是", "否") %></td><td><%# If(CBool(Eval("cp_goodzt")), "是", "否") %></td><td><%# If(CBool(Eval("cp_hotzt")), "是", "否") %></td><td><%# If(CBool(Eval("cp_vipdz")), "是", "否") %></td>
<td><%# Eval("cp_verify") %></td><td><a href="admin_update_changpin.aspx?update_id=<%# Eval("cp_id") %>">修改</a></td></tr>
</ItemTemplate></asp:Repeater>
<tr><td colspan="12"><asp:Button ID="cp_quantity_upverify" runat="server" Text="上架" /> <asp:Button ID="cp_quantity_downverify" runat="server" Text="下架" /> <asp:Button ID="cp_quantity_tjTrue" runat="server" Text="设为特价" /> <asp:Button ID="cp_quantity_tjFalse" runat="server" Text="取消特价" /> <asp:Button ID="cp_quantity_vipdzTrue" runat="server" Text="会员打折" /> <asp:Button ID="cp_quantity_vipdzFalse" runat="server" Text="取消打折" /> <asp:Button ID="cp_quantity_Print" runat="server" Text="打印" /> <asp:Button ID="cp_quantity_delete" runat="server" Text="删除" /></td></tr>
<tr><td colspan="12"><asp:Button ID="upcp_ztup" runat="server" Text="推荐" /> <asp:Button ID="upcp_ztdow" runat="server" Text="取消推荐" /> <asp:Button ID="upcp_newup" runat="server" Text="新品" /> <asp:Button ID="upcp_newdpw" runat="server" Text="取消新品" /> <asp:Button ID="upcp_jpup" runat="server" Text="精品" /> <asp:Button ID="upcp_jpdow" runat="server" Text="取消精品" /> <asp:Button ID="upcp_hotup" runat="server" Text="热卖" /> <asp:Button ID="upcp_hopdow" runat="server" Text="取消热卖" /></td></tr>
<tr><td colspan="12"><asp:UpdatePanel ID="cp_quantity_lei_UpdatePanel" runat="server" RenderMode="Inline"><ContentTemplate>转移分类：<asp:DropDownList ID="cp_quantity_lei" runat="server" AutoPostBack="True"></asp:DropDownList> <asp:DropDownList ID="cp_quantity_zlei" runat="server" Visible="False"></asp:DropDownList></ContentTemplate></asp:UpdatePanel> <asp:Button ID="cp_quantity_uplei" runat="server" Text="转移" />
　<asp:UpdatePanel ID="cp_pp_quantity_lei_UpdatePanel" runat="server" RenderMode="Inline"><ContentTemplate>转移品牌：<asp:DropDownList ID="cp_pp_quantity_lei" runat="server" AutoPostBack="True"></asp:DropDownList> <asp:DropDownList ID="cp_pp_quantity_zlei" runat="server" Visible="False"></asp:DropDownList></ContentTemplate></asp:UpdatePanel> <asp:Button ID="cp_pp_quantity_uplei" runat="server" Text="转移" /></td></tr>
<tr><td colspan="12">修改价格：<asp:DropDownList ID="shop_jgup0" runat="server"><asp:ListItem Value="-1">价格类型</asp:ListItem><asp:ListItem>基本价格</asp:ListItem><asp:ListItem>特价价格</asp:ListItem></asp:DropDownList>
<asp:DropDownList ID="shop_jgup1" runat="server"><asp:ListItem Value="-1">运算</asp:ListItem><asp:ListItem>+</asp:ListItem><asp:ListItem>-</asp:ListItem><asp:ListItem>=</asp:ListItem></asp:DropDownList>
<asp:TextBox ID="shop_jgup2" runat="server" CssClass="lvsetext50x22"></asp:TextBox>
<asp:DropDownList ID="shop_jgup3" runat="server"><asp:ListItem Value="-1">单位</asp:ListItem><asp:ListItem>百份</asp:ListItem><asp:ListItem>数值</asp:ListItem></asp:DropDownList>
<asp:RadioButtonList ID="shop_jgup4" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Selected="True">修改选中</asp:ListItem><asp:ListItem>修改全部</asp:ListItem></asp:RadioButtonList>
<asp:Button ID="shop_jgupok" runat="server" Text="修改价格" OnClientClick="return confirm('确认修改价格？');" /></td></tr>
<tr><td colspan="12"><asp:Label ID="web_page" runat="server"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
