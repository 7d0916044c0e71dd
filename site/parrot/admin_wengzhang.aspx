<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_wengzhang" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>修改单页文章</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>修改单页文章</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">标题：</td><td><asp:TextBox ID="update_bt" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>外部链接：</td><td><asp:TextBox ID="update_wz_url" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 留空则显示本页内容</td></tr>
<tr><td>图片：</td><td><asp:TextBox ID="update_image" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>调用编号：</td><td><asp:TextBox ID="up_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>分组：</td><td><asp:TextBox ID="update_category" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 0 为前台资讯导航</td></tr>
<tr><td>排序：</td><td><asp:TextBox ID="update_orderby" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
<tr><td>关键词：</td><td><asp:TextBox ID="update_wz_keywords" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>描述：</td><td><asp:TextBox ID="update_wz_description" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>首页显示：</td><td><asp:RadioButtonList ID="update_index" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">是</asp:ListItem><asp:ListItem Value="False">否</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>生成静态：</td><td><asp:RadioButtonList ID="update_dmhtml" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">是</asp:ListItem><asp:ListItem Value="False">否</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>独立页面：</td><td><asp:CheckBox ID="wz_page" runat="server" Text="作为独立页面" /></td></tr>
<tr><td>内容：</td><td><asp:TextBox ID="update_nr" runat="server" TextMode="MultiLine" Rows="18" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:CheckBox ID="loadwebfile" runat="server" Text="保存远程图片到本站" /></td></tr>
<tr><td></td><td><asp:Button ID="update_ok" runat="server" Text="保存修改" /> <asp:Label ID="update_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
