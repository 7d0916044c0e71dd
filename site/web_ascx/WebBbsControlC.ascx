<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebBbsControlC" %>
<script type="text/javascript">
function resizeimg(img, w, h) { if (img.width > w) { img.height = img.height * w / img.width; img.width = w; } if (img.height > h) { img.width = img.width * h / img.height; img.height = h; } }
var jspointout = document.cookie.match(/(^|; )jspointout=([^;]*)/); if (jspointout) alert(decodeURIComponent(jspointout[2].replace(/\+/g, ' ')));
</script>
<% Dim text_author As String = bbs_text_tb.Rows(0).Item("bbs_text_user_uid") %>
<table width="980" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="8" align="center" class="string_12">
  <tr bgcolor="#f5f5f5">
    <td width="180">查看：<asp:Label ID="bbs_textclick" runat="server"></asp:Label> | 回复：<asp:Label ID="bbs_textreplycount" runat="server"></asp:Label></td>
    <td><span class="string_14"><strong><asp:Label ID="bbs_text_title" runat="server"></asp:Label></strong></span>
      <span style="float:right;">
        <% If manage(text_author, "edit") = "True" Then %><a href="BBS_Publish.aspx?update_text_id=<%=bbs_text_tb.Rows(0).Item("bbs_text_id")%>">编辑</a>&nbsp;<% End If %>
        <% If manage(text_author, "totop") = "True" Then %><asp:ImageButton ID="bbs_text_top" runat="server" ImageUrl="~/images/digest_2.gif" AlternateText="置顶" ToolTip="置顶/取消置顶" />&nbsp;<asp:ImageButton ID="bbs_text_essence" runat="server" ImageUrl="~/images/digest_1.gif" AlternateText="精华" ToolTip="精华/取消精华" />&nbsp;<% End If %>
        <% If manage(text_author, "delete") = "True" Then %><asp:ImageButton ID="delete_bbs_text" runat="server" ImageUrl="~/images/img-10.GIF" AlternateText="删除主题" ToolTip="删除主题" /><% End If %>
      </span></td>
  </tr>
  <tr valign="top">
    <td align="center"><asp:Image ID="bbs_user_img" runat="server" Width="100" Height="100" /><br />
      <span class="string_12_6595f7"><asp:Label ID="bbs_text_user_uid" runat="server"></asp:Label></span><br />
      <asp:Label ID="user_lei_string" runat="server"></asp:Label><br />
      主题：<asp:Label ID="user_text_count" runat="server"></asp:Label> 回复：<asp:Label ID="user_reply_count" runat="server"></asp:Label><br />
      积分：<asp:Label ID="user_jifen" runat="server"></asp:Label></td>
    <td><div class="string_12_999999">发表于 <asp:Label ID="bbs_text_time" runat="server"></asp:Label></div>
      <div class="string_14" style="padding:10px 0;"><asp:Label ID="bbs_text_nr" runat="server"></asp:Label></div>
      <div class="string_12_999999" style="border-top:1px dashed #ccc;"><asp:Label ID="user_qm_sing" runat="server"></asp:Label></div></td>
  </tr>
  <% For i As Integer = 0 To bbs_reply_tb.Rows.Count - 1
       Dim reply As System.Data.DataRow = bbs_reply_tb.Rows(i) %>
  <tr valign="top">
    <td align="center"><a name="bbs_reply_<%=reply("bbs_reply_id")%>"></a><span class="string_12_6595f7"><%=Server.HtmlEncode(reply("bbs_reply_user_uid"))%></span></td>
    <td><div class="string_12_999999"><%=(Val(page_ye) - 1) * 10 + i + 1%> 楼 回复于 <%=reply("bbs_reply_time")%>
      <% If manage(reply("bbs_reply_user_uid"), "edit") = "True" Then %>&nbsp;<a href="BBS_Text.aspx?text_id=<%=bbs_text_tb.Rows(0).Item("bbs_text_id")%>&page_ye=<%=Val(page_ye)%>&update_reply_id=<%=reply("bbs_reply_id")%>&bbs_reply=<%=reply("bbs_reply_id")%>#bbs_reply_form">编辑</a><% End If %>
      <% If manage(reply("bbs_reply_user_uid"), "delete") = "True" Then %>&nbsp;<a href="BBS_Text.aspx?text_id=<%=bbs_text_tb.Rows(0).Item("bbs_text_id")%>&page_ye=<%=Val(page_ye)%>&delete_reply_id=<%=reply("bbs_reply_id")%>" onclick="return confirm('您确定要删除这条回复吗？');">删除</a><% End If %></div>
      <div class="string_14" style="padding:6px 0;"><%=reply("bbs_reply_text")%></div></td>
  </tr>
  <% Next %>
</table>
<asp:Label ID="web_page" runat="server"></asp:Label>
<a name="bbs_reply_form"></a>
<table width="980" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="8" align="center" class="string_12">
  <tr bgcolor="#f5f5f5"><td>回复主题：<asp:Label ID="bbs_reply_title" runat="server"></asp:Label></td></tr>
  <% If ubb.user_login_boolean() Then %>
  <tr><td><asp:TextBox ID="bbs_reply_nr" runat="server" TextMode="MultiLine" Rows="8" Width="96%"></asp:TextBox></td></tr>
  <tr><td>验证码：<asp:TextBox ID="bbs_captcha" runat="server" Width="60" MaxLength="6"></asp:TextBox>
    <img src="web_aspx/web_captcha.aspx" alt="验证码" align="absmiddle" style="cursor:pointer;" onclick="this.src='web_aspx/web_captcha.aspx?'+Math.random();" />
    <asp:ImageButton ID="bbs_reply_ok" runat="server" ImageUrl="~/images/img-10.GIF" AlternateText="发表回复" ToolTip="发表回复" ImageAlign="AbsMiddle" />
    <asp:Label ID="bbs_reply_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
  <% Else %>
  <tr><td>请先 <a href="User_Login.aspx?urlfrom=<%=Server.UrlEncode(Request.Url.ToString)%>">登录</a> 或 <a href="UserRegister.aspx">注册</a> 后再回复。</td></tr>
  <% End If %>
</table>
