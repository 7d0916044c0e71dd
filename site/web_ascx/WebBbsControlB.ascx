<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebBbsControlB" %>
<table width="980" border="0" cellspacing="0" cellpadding="6" align="center" class="string_12">
  <tr>
    <td width="60"><% If bbs_leiimg <> "" Then %><img src="<%=Server.HtmlEncode(bbs_leiimg)%>" width="50" height="50" /><% End If %></td>
    <td><span class="string_14"><strong><%=Server.HtmlEncode(bbs_leiname)%></strong></span><br />
      主题：<%=bbs_textcount%>&nbsp;&nbsp;回复：<%=bbs_replycount%>&nbsp;&nbsp;版主：<%=Server.HtmlEncode(bbs_leimanage)%>&nbsp;&nbsp;发帖间隔：<%=bbs_addtexttime%></td>
    <td width="120" align="right"><a href="BBS_Publish.aspx?bbs_category_id=<%=Val(ubb.query_string("bbs_category_id"))%>" class="button">发表新主题</a></td>
  </tr>
</table>
<table width="980" border="0" cellspacing="0" cellpadding="0" align="center">
  <tr bgcolor="#f5f5f5" class="string_12"><td><table width="980" border="0" cellspacing="0" cellpadding="0"><tr><td width="30" height="30"></td><td>标题</td><td width="170">作者</td><td width="100" align="center">回复/查看</td><td width="142" align="right">最后发表</td></tr></table></td></tr>
  <%=bbs_textdate%>
</table>
<asp:Label ID="web_page" runat="server"></asp:Label>
