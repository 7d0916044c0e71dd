<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_user_login" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>会员登录</title>
<link href="../web_css/body.css" rel="stylesheet" type="text/css" /><link href="../web_css/textbox.css" rel="stylesheet" type="text/css" /></head>
<body style="margin:0">
<form id="form1" runat="server">
<div style="height:27px;line-height:27px;padding:0 8px;border:1px solid <%=xml_tables.Tables(0).Rows(0)("css_user_login_border")%>;background:<%=xml_tables.Tables(0).Rows(0)("css_user_login_bgcorlor")%><%=IIf(xml_tables.Tables(0).Rows(0)("css_user_login_bgimages") <> "", " url('" & xml_tables.Tables(0).Rows(0)("css_user_login_bgimages") & "')", "")%>">
<% If ubb.user_login_boolean() Then %>
欢迎您，<b><%=Server.HtmlEncode(Server.UrlDecode(Session("user_name")))%></b>（<%=Server.UrlDecode(Session("user_catgory_name"))%>）　<a href="<%=ubb.url()%>usercontrolpanel.aspx" target="_top">会员中心</a> | <asp:LinkButton ID="LinkButton1" runat="server" Text="安全退出" />
<% Else %>
用户名：<asp:TextBox ID="web_user_login_top_name" runat="server" Width="100" MaxLength="50" />
密码：<asp:TextBox ID="web_user_login_top_mima" runat="server" Width="100" TextMode="Password" MaxLength="50" />
<asp:Button ID="web_user_login_top_ok" runat="server" Text="登录" />
<a href="<%=ubb.url()%>UserRegister.aspx" target="_top">注册</a> | <a href="<%=ubb.url()%>User_RetakePassword.aspx" target="_top">忘记密码</a>
<% End If %>
</div>
</form>
</body>
</html>
