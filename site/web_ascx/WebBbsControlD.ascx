<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebBbsControlD" %>
<table width="980" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="8" align="center" class="string_12">
  <tr bgcolor="#f5f5f5"><td colspan="2"><strong><%=IIf(ubb.query_string("update_text_id") <> "", "编辑主题", "发表新主题")%></strong></td></tr>
  <tr><td width="80" align="right">标题：</td>
    <td><asp:DropDownList ID="bbs_text_catgory" runat="server" Visible="false" EnableViewState="false"></asp:DropDownList>
      <asp:TextBox ID="bbs_text_title" runat="server" Width="500" MaxLength="100"></asp:TextBox></td></tr>
  <tr><td align="right">标题颜色：</td>
    <td><asp:TextBox ID="bbs_text_color" runat="server" Width="80" MaxLength="20" Text="#000000"></asp:TextBox>
      <% If manage = "True" Then %>&nbsp;&nbsp;<asp:CheckBox ID="bbs_text_top" runat="server" Text="置顶" /><% End If %></td></tr>
  <tr><td align="right" valign="top">正文：</td>
    <td><asp:TextBox ID="bbs_text_nr" runat="server" TextMode="MultiLine" Rows="14" Width="96%"></asp:TextBox></td></tr>
  <tr><td align="right">验证码：</td>
    <td><asp:TextBox ID="bbs_captcha" runat="server" Width="60" MaxLength="6"></asp:TextBox>
      <img src="web_aspx/web_captcha.aspx" alt="验证码" align="absmiddle" style="cursor:pointer;" onclick="this.src='web_aspx/web_captcha.aspx?'+Math.random();" />
      <asp:ImageButton ID="bbs_text_ok" runat="server" ImageUrl="~/images/img-10.GIF" AlternateText="发表主题" ToolTip="发表主题" ImageAlign="AbsMiddle" />
      <asp:Label ID="bbs_text_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
