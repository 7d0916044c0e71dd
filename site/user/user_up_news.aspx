<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_up_news" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>编辑文章</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>编辑文章</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right" width="100">文章分类：</td><td><asp:DropDownList ID="up_new_lei" runat="server" AutoPostBack="True" /> <asp:DropDownList ID="update_new_catgory" runat="server" Visible="False" /></td></tr>
<tr><td align="right">文章标题：</td><td><asp:TextBox ID="update_new_bt" runat="server" Width="400" MaxLength="255" /> <span style="color:red">*</span></td></tr>
<asp:Label ID="up_new_image2" runat="server" /><asp:FileUpload ID="up_new_image" runat="server" /><% If up_new_image.Visible Then %></td></tr><% End If %>
<tr><td align="right">文章选项：</td><td><asp:CheckBox ID="up_new_pl" runat="server" Text="允许评论" /> <asp:CheckBox ID="up_new_js" runat="server" Text="幻灯播放" /> <asp:CheckBox ID="up_new_jspage" runat="server" Text="分页显示" /></td></tr>
<tr><td align="right">关键字：</td><td><asp:TextBox ID="up_new_keywords" runat="server" Width="400" MaxLength="255" /></td></tr>
<tr><td align="right">描述：</td><td><asp:TextBox ID="up_new_description" runat="server" Width="400" MaxLength="255" /></td></tr>
<% If news_annex_string.Text <> "" Then %><% For i As Integer = 0 To news_annex_string.Text.Split("|").Length - 1 %><% Dim f() As String = news_annex_string.Text.Split("|")(i).Split(",") %>
<tr><td align="right"><%=f(0)%>：</td><td><%=form_replace_text(f(1), f(2), f(3), i, f(4), ubb.news_annex_item(ubb.query_string("update_id"), f(0)))%></td></tr>
<% Next %><% End If %>
<tr><td align="right" valign="top">文章内容：</td><td><asp:TextBox ID="update_new_nr" runat="server" TextMode="MultiLine" Width="500" Height="200" /> <span style="color:red">*</span></td></tr>
<tr><td align="right" valign="top">付费内容：</td><td><asp:TextBox ID="up_new_browse" runat="server" TextMode="MultiLine" Width="500" Height="60" /><br />查看需支付 <asp:TextBox ID="up_new_browse_jifen" runat="server" Width="50" /> <asp:DropDownList ID="up_new_browse_lei" runat="server"><asp:ListItem>积分</asp:ListItem><asp:ListItem>红币</asp:ListItem><asp:ListItem Value=""></asp:ListItem></asp:DropDownList>（0 为免费）</td></tr>
<tr><td></td><td><asp:Button ID="update_new_ok" runat="server" Text="保存修改" /><asp:CheckBox ID="up_new_tw" runat="server" style="display:none" /> <a href="user_news.aspx">返回文章管理</a><asp:Label ID="news_annex_string" runat="server" style="display:none" /></td></tr>
</table>
</form></body>
</html>
