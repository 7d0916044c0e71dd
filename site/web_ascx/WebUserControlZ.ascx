<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlZ" %>
<div style="border:1px solid #ccc;margin:8px 0"><div style="background:#f5f5f5;padding:0 8px;line-height:28px;font-weight:bold">会员登录</div>
<table style="margin:8px" cellpadding="3">
<tr><td align="right">用户名：</td><td><asp:TextBox ID="user_uid" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td align="right">密码：</td><td><asp:TextBox ID="user_mima" runat="server" TextMode="Password" MaxLength="50" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td></td><td><asp:ImageButton ID="web_user_login_ok" runat="server" AlternateText="登录" /></td></tr>
<tr><td></td><td><a href="<%=ubb.url()%>UserRegister.aspx">注册新会员</a> | <a href="<%=ubb.url()%>User_RetakePassword.aspx">忘记密码？</a></td></tr>
</table></div>
