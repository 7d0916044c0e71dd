<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_Web_RetakePassword" %>
<div style="border:1px solid #ccc;margin:8px 0"><div style="background:#f5f5f5;padding:0 8px;line-height:28px;font-weight:bold">申请密码找回</div>
<table style="margin:8px" cellpadding="3">
<tr><td align="right">用户名：</td><td><asp:TextBox ID="select_uid" runat="server" MaxLength="50" AutoPostBack="True" CssClass="text_autox22_cccccc" /> <asp:Label ID="select_mimats" runat="server" ForeColor="#006699" /></td></tr>
<tr><td align="right">密码提示答案：</td><td><asp:TextBox ID="select_mimada" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td align="right">注册邮箱：</td><td><asp:TextBox ID="select_email" runat="server" MaxLength="100" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td></td><td><asp:ImageButton ID="web_user_select_ok" runat="server" AlternateText="找回密码" /> <asp:Label ID="web_user_select_ts" runat="server" ForeColor="Red" /></td></tr>
</table></div>
