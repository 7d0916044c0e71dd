<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlT" %>
<% If form_split IsNot Nothing Then %><table style="margin:8px auto" cellpadding="4">
<% For i As Integer = 0 To form_split.Length - 1
Dim f() As String = form_split(i).Split(","c)
If f.Length > 4 Then %><tr><td align="right" valign="top"><%=f(0)%>：</td><td><%=form_replace_text(f(1), f(2), f(3), i, f(4))%></td></tr>
<% End If
Next %><tr><td align="right">验证码：</td><td><asp:TextBox ID="from_captcha" runat="server" Width="60" MaxLength="4" /> <img src="<%=ubb.url()%>web_aspx/web_captcha.aspx" alt="看不清？点击换一张" style="cursor:pointer;vertical-align:middle" onclick="this.src=this.src.split('?')[0]+'?'+Math.random()" /></td></tr>
<tr><td></td><td><asp:Button ID="web_form_ok" runat="server" Text="提交" /> <asp:Label ID="web_form_ts" runat="server" ForeColor="Red" /></td></tr>
</table><% End If %>
