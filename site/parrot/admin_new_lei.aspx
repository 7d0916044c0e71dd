<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_new_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>文章子分类</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>文章子分类</td></tr></table>
<table class="admintable" width="100%">
<% If ubb.query_string("admin_url") = "upzlei" Then %>
<tr><th colspan="2">修改分类</th></tr>
<tr><td width="120">分类标题：</td><td><asp:TextBox ID="up_new_zlei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> * 排序：<asp:TextBox ID="up_new_zlei_px" runat="server" CssClass="lvsetext50x22"></asp:TextBox> *</td></tr>
<tr><td>显示位置：</td><td><asp:DropDownList ID="up_new_zlei_wz" runat="server"><asp:ListItem>首页大栏目</asp:ListItem><asp:ListItem>首页小栏目</asp:ListItem><asp:ListItem>子页小栏目</asp:ListItem></asp:DropDownList> 调用编号：<asp:TextBox ID="up_new_zlei_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>文章小分类：</td><td><asp:TextBox ID="up_new_zlei_catgory" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:CheckBox ID="up_new_zlei_catgory_select" runat="server" Text="应用到下级" /></td></tr>
<tr><td>图文显示：</td><td><asp:CheckBox ID="up_new_zlei_photo" runat="server" Text="图片列表" /> 宽<asp:TextBox ID="up_new_lei_photo_width" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 高<asp:TextBox ID="up_new_lei_photo_height" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 每行<asp:TextBox ID="up_new_lei_photo_itemcount" runat="server" CssClass="lvsetext50x22"></asp:TextBox>
<asp:DropDownList ID="up_new_lei_photo_style" runat="server"><asp:ListItem Value="0">图片+标题</asp:ListItem><asp:ListItem Value="1">图片+标题+简介</asp:ListItem></asp:DropDownList> <asp:CheckBox ID="up_new_lei_photo_px" runat="server" Text="应用到下级" /></td></tr>
<tr><td>附加表单：</td><td><asp:DropDownList ID="up_new_zlei_annex" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="False">不使用附加表单</asp:ListItem></asp:DropDownList> <asp:CheckBox ID="up_new_zlei_annex_select" runat="server" Text="应用到下级" /></td></tr>
<tr><td>关键词：</td><td><asp:TextBox ID="up_new_zlei_keywords" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>描述：</td><td><asp:TextBox ID="up_new_zlei_description" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>正文模板：</td><td><asp:TextBox ID="up_new_zlei_formwork" runat="server" TextMode="MultiLine" Rows="3" Width="80%"></asp:TextBox> <asp:CheckBox ID="up_new_lei_formwork_select" runat="server" Text="应用到下级" /></td></tr>
<tr><td>自定义代码：</td><td><asp:TextBox ID="up_new_zlei_diycode" runat="server" TextMode="MultiLine" Rows="3" Width="80%"></asp:TextBox></td></tr>
<tr><td>绑定页面：</td><td>列表页<asp:TextBox ID="up_new_zlei_binding_table" runat="server" CssClass="lvsetext150x22"></asp:TextBox> 正文页<asp:TextBox ID="up_new_zlei_binding_text" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:CheckBox ID="up_new_zlei_binding_select" runat="server" Text="应用到下级" /></td></tr>
<% If parrot_user Then %>
<tr><td>会员投稿：</td><td><asp:DropDownList ID="up_new_zlei_tougao" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="False">不开放投稿</asp:ListItem></asp:DropDownList> 审核：<asp:RadioButtonList ID="up_new_zlei_tougao_sh" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem>已审</asp:ListItem><asp:ListItem>未审</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>置顶价格：</td><td><asp:TextBox ID="up_new_zlei_topmuch" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 套色价格：<asp:TextBox ID="up_new_zlei_colormuch" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 红币/天 <asp:CheckBox ID="up_new_zlei_much_select" runat="server" Text="应用到下级" /></td></tr>
<% End If %>
<% If parrot_leinavcontrol Then %>
<tr><td>导航显示：</td><td><asp:DropDownList ID="up_navcatgory" runat="server"></asp:DropDownList> 排序：<asp:TextBox ID="up_navpx" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox></td></tr>
<% End If %>
<tr><td></td><td><asp:Button ID="up_new_zlei_ok" runat="server" Text="修改分类" /> <asp:Label ID="up_new_zlei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% Else %>
<tr><th colspan="2">添加下级分类</th></tr>
<tr><td width="120">上级分类：</td><td><asp:TextBox ID="add_new_flei_bt" runat="server" CssClass="lvsetext150x22" ReadOnly="True"></asp:TextBox> 编号<asp:TextBox ID="add_new_flei_id" runat="server" CssClass="lvsetext50x22" ReadOnly="True"></asp:TextBox> 路径<asp:TextBox ID="add_new_lei_pag" runat="server" CssClass="lvsetext50x22" ReadOnly="True"></asp:TextBox></td></tr>
<tr><td>分类标题：</td><td><asp:TextBox ID="add_new_zlei_bt" runat="server" CssClass="lvsetext150x22"></asp:TextBox> * 排序：<asp:TextBox ID="add_new_zlei_px" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox> *</td></tr>
<tr><td>显示位置：</td><td><asp:DropDownList ID="add_new_zlei_wz" runat="server"><asp:ListItem>子页小栏目</asp:ListItem><asp:ListItem>首页小栏目</asp:ListItem><asp:ListItem>首页大栏目</asp:ListItem></asp:DropDownList> 调用编号：<asp:TextBox ID="add_new_zlei_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>文章小分类：</td><td><asp:TextBox ID="add_new_zlei_catgory" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>图文显示：</td><td><asp:CheckBox ID="add_new_zlei_photo" runat="server" Text="图片列表" /> 宽<asp:TextBox ID="add_new_lei_photo_width" runat="server" CssClass="lvsetext50x22" Text="120"></asp:TextBox> 高<asp:TextBox ID="add_new_lei_photo_height" runat="server" CssClass="lvsetext50x22" Text="90"></asp:TextBox> 每行<asp:TextBox ID="add_new_lei_photo_itemcount" runat="server" CssClass="lvsetext50x22" Text="4"></asp:TextBox>
<asp:DropDownList ID="add_new_lei_photo_style" runat="server"><asp:ListItem Value="0">图片+标题</asp:ListItem><asp:ListItem Value="1">图片+标题+简介</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>附加表单：</td><td><asp:DropDownList ID="add_new_zlei_annex" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="False">不使用附加表单</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>关键词：</td><td><asp:TextBox ID="add_new_zlei_keywords" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>描述：</td><td><asp:TextBox ID="add_new_zlei_description" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>正文模板：</td><td><asp:TextBox ID="add_new_zlei_formwork" runat="server" TextMode="MultiLine" Rows="3" Width="80%"></asp:TextBox></td></tr>
<tr><td>自定义代码：</td><td><asp:TextBox ID="add_new_zlei_diycode" runat="server" TextMode="MultiLine" Rows="3" Width="80%"></asp:TextBox></td></tr>
<tr><td>绑定页面：</td><td>列表页<asp:TextBox ID="add_new_zlei_binding_table" runat="server" CssClass="lvsetext150x22"></asp:TextBox> 正文页<asp:TextBox ID="add_new_zlei_binding_text" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<% If parrot_user Then %>
<tr><td>会员投稿：</td><td><asp:DropDownList ID="add_new_zlei_tougao" runat="server" AppendDataBoundItems="True"><asp:ListItem Value="False">不开放投稿</asp:ListItem></asp:DropDownList> 审核：<asp:RadioButtonList ID="add_new_zlei_tougao_sh" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem>已审</asp:ListItem><asp:ListItem Selected="True">未审</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>置顶价格：</td><td><asp:TextBox ID="add_new_zlei_topmuch" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> 套色价格：<asp:TextBox ID="add_new_zlei_colormuch" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> 红币/天</td></tr>
<% End If %>
<% If parrot_leinavcontrol Then %>
<tr><td>导航显示：</td><td><asp:DropDownList ID="add_navcatgory" runat="server"></asp:DropDownList> 排序：<asp:TextBox ID="add_navpx" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox></td></tr>
<% End If %>
<tr><td></td><td><asp:Button ID="add_new_zlei_ok" runat="server" Text="添加分类" /> <asp:Label ID="add_new_zlei_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
<% End If %>
</table>
</form>
</body>
</html>
