<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlR" %>
<table width="100%" style="border:1px solid #ccc;margin-bottom:8px">
<tr><td align="center"><h1 style="font-size:20px"><asp:Label ID="news_bt" runat="server" /></h1></td></tr>
<tr><td align="center" class="string_12_999999">作者：<asp:Label ID="news_Author" runat="server" />　时间：<asp:Label ID="news_shijian" runat="server" />　阅读：<asp:Label ID="new_paihang" runat="server" /> 次</td></tr>
<tr><td align="center"><hr color="#d3dbe6" /></td></tr>
<asp:Label ID="news_text_annex_lable" runat="server" />
<tr><td style="padding:10px;line-height:2;font-size:14px"><asp:Label ID="news_nr" runat="server" /></td></tr>
<% If new_browse <> "" Then %><tr><td style="padding:10px"><table width="100%" style="border:1px dashed #f90">
<tr><td>本文附有<%=IIf(new_browse_jifen > 0, "收费内容，需支付 " & new_browse_jifen & " " & IIf(new_browse_lei = "积分", "积分", "红币"), "会员内容")%>：</td><td align="right"><asp:ImageButton ID="DownLoad_button" runat="server" /> <asp:ImageButton ID="DownLoad_saver" runat="server" Visible="false" /> <asp:ImageButton ID="DownLoad_jubao" runat="server" Visible="false" /></td></tr>
<asp:Label ID="DownLoad_text" runat="server" /></table></td></tr><% End If %>
<tr><td><iframe src="<%=ubb.url()%>web_aspx/web_news_mood_select.aspx?news_id=<%=tb.Rows(0)("new_id")%>" width="100%" height="170px" scrolling="No" frameborder="0"></iframe></td></tr>
<% If tb.Rows(0)("new_diaocha") <> "" Then %><tr><td><iframe src="<%=ubb.url()%>web_aspx/web_news_diaocha.aspx?dc_id=<%=tb.Rows(0)("new_diaocha")%>" width="100%" height="200px" scrolling="No" frameborder="0" id="newsdciframe" onload="doReSize('newsdciframe')"></iframe></td></tr><% End If %>
<tr><td style="line-height:24px;padding:0 10px">上一篇：<asp:Label ID="news_up_text" runat="server" /><br />下一篇：<asp:Label ID="news_down_text" runat="server" /></td></tr>
<tr><td><asp:Label ID="news_text_pl" runat="server" /><asp:PlaceHolder ID="UserControlK5" runat="server" /></td></tr>
</table>
