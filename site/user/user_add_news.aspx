<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_add_news" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>发表文章</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>发表文章</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right" width="100">文章分类：</td><td><asp:DropDownList ID="add_new_lei" runat="server" AutoPostBack="True" /> <asp:DropDownList ID="add_new_catgory" runat="server" Visible="False" /> <span style="color:red">*</span> 先选择分类</td></tr>
<tr><td align="right">文章标题：</td><td><asp:TextBox ID="add_new_bt" runat="server" Width="400" MaxLength="255" /> <span style="color:red">*</span><asp:Label ID="add_new_imageurl" runat="server" Visible="False" /><asp:FileUpload ID="add_new_image" runat="server" Visible="False" /></td></tr>
<tr><td align="right">文章选项：</td><td><asp:CheckBox ID="add_new_pl" runat="server" Text="允许评论" Checked="True" /> <asp:CheckBox ID="add_new_js" runat="server" Text="幻灯播放" /> <asp:CheckBox ID="add_new_jspage" runat="server" Text="分页显示" /></td></tr>
<tr><td align="right">关键字：</td><td><asp:TextBox ID="add_new_keywords" runat="server" Width="400" MaxLength="255" /></td></tr>
<tr><td align="right">描述：</td><td><asp:TextBox ID="add_new_description" runat="server" Width="400" MaxLength="255" /></td></tr>
<% If news_annex_string.Text <> "" Then %><% For i As Integer = 0 To news_annex_string.Text.Split("|").Length - 1 %><% Dim f() As String = news_annex_string.Text.Split("|")(i).Split(",") %>
<tr><td align="right"><%=f(0)%>：</td><td><%=form_replace_text(f(1), f(2), f(3), i, f(4))%></td></tr>
<% Next %><% End If %>
<tr><td align="right" valign="top">文章内容：</td><td><asp:TextBox ID="add_new_nr" runat="server" TextMode="MultiLine" Width="500" Height="200" /> <span style="color:red">*</span></td></tr>
<tr><td align="right" valign="top">付费内容：</td><td><asp:TextBox ID="add_new_browse" runat="server" TextMode="MultiLine" Width="500" Height="60" /><br />查看需支付 <asp:TextBox ID="add_new_browse_jifen" runat="server" Width="50" Text="0" /> <asp:DropDownList ID="add_new_browse_lei" runat="server"><asp:ListItem>积分</asp:ListItem><asp:ListItem>红币</asp:ListItem></asp:DropDownList>（0 为免费）</td></tr>
<tr><td align="right">验证码：</td><td><asp:TextBox ID="add_new_captcha" runat="server" Width="60" MaxLength="4" /> <img src="<%=ubb.url()%>web_aspx/web_captcha.aspx" alt="看不清？点击换一张" style="cursor:pointer;vertical-align:middle" onclick="this.src=this.src.split('?')[0]+'?'+Math.random()" /></td></tr>
<tr><td></td><td><asp:Button ID="add_new_ok" runat="server" Text="发表文章" Enabled="False" /><asp:CheckBox ID="add_new_tw" runat="server" style="display:none" /><asp:Label ID="news_annex_string" runat="server" style="display:none" /></td></tr>
</table>
</form></body>
</html>
