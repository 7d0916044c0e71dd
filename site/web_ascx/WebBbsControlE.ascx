<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebBbsControlE" %>
<table width="980" border="0" cellspacing="0" cellpadding="0" align="center">
  <tr bgcolor="#f5f5f5" class="string_12"><td height="30">&nbsp;搜索“<%=Server.HtmlEncode(Server.UrlDecode(ubb.query_string("sou")))%>”的主题结果：</td></tr>
  <%=bbs_textdate%>
</table>
<asp:Label ID="web_page" runat="server"></asp:Label>
