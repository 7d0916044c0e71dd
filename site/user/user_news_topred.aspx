<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_news_topred" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>文章置顶</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>文章置顶</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right">文章标题：</td><td><asp:Label ID="news_topred_bt" runat="server" /></td></tr>
<tr><td align="right">置顶天数：</td><td><asp:TextBox ID="news_topred_count" runat="server" Width="50" Text="1" /> 天，每天 <asp:Label ID="top_much_text" runat="server" /> 个红币</td></tr>
<tr><td align="right">标题变色：</td><td><asp:CheckBox ID="news_topred_red" runat="server" Text="同时变色" /> 颜色 <asp:TextBox ID="news_topred_color" runat="server" Width="70" Text="#FF0000" />，每天另加 <asp:Label ID="red_much_text" runat="server" /> 个红币</td></tr>
<tr><td></td><td><asp:Button ID="Button1" runat="server" Text="确认支付" /> <a href="user_news.aspx">返回文章管理</a></td></tr>
</table>
</form></body>
</html>
