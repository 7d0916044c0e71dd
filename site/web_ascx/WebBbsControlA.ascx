<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebBbsControlA" %>
<table width="980" border="0" cellspacing="0" cellpadding="0" align="center">
  <tr><td height="32" class="string_12">今日：<strong><%=bbs_today%></strong>&nbsp;&nbsp;昨日：<strong><%=bbs_yesterday%></strong>&nbsp;&nbsp;主题：<strong><%=bbs_text%></strong>&nbsp;&nbsp;回复：<strong><%=bbs_reply%></strong></td></tr>
</table>
<table width="980" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="6" align="center" class="string_12">
  <tr bgcolor="#f5f5f5"><td>版块</td><td width="100" align="center">主题</td><td width="100" align="center">回复</td><td width="160" align="center">最后发表</td></tr>
  <% For Each bbs_category As String In bbscategory_data
       Dim f() As String = bbs_category.Split(",") %>
  <tr>
    <td class="string_14"><% If f(3) <> "" Then %><img src="<%=Server.HtmlEncode(f(3))%>" align="absmiddle" /> <% End If %><a href="BBS_Tables.aspx?bbs_category_id=<%=f(0)%>"><font color="<%=Server.HtmlEncode(f(2))%>"><strong><%=Server.HtmlEncode(f(1))%></strong></font></a></td>
    <td align="center"><%=f(4)%></td>
    <td align="center"><%=f(5)%></td>
    <td align="center" class="string_12_999999"><%=f(6)%></td>
  </tr>
  <% Next %>
</table>
