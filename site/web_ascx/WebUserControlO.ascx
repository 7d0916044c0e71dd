<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlO" %>
<div style="border:1px solid #ccc;padding:8px;margin-bottom:8px;overflow:hidden">
<% For Each r As DataRow In news_tb.Rows
Dim u As String = ubb.a_control_href(r("new_url"), "news_text.aspx?new_id=" & r("new_id"))
Dim t As String = ubb.news_bt_color(r("new_catgory") & r("new_bt"), r("new_bt_color"))
If web_clsaa = "True" And new_lei_photo_style = "0" Then %>
<div style="float:left;width:<%=100 \ (for_i_int + 1)%>%;text-align:center;margin-bottom:8px"><a href="<%=u%>" target="_blank"><img src="file_newsimages/sl/<%=r("new_image")%>" width="<%=new_photo_width%>" height="<%=new_photo_height%>" /><br /><%=t%></a></div>
<% ElseIf web_clsaa = "True" Or news_tbclass = "class-2" Then %>
<div style="clear:both;overflow:hidden;padding:8px 0;border-bottom:1px dashed #ddd"><% If r("new_image") <> "False" Then %><img src="file_newsimages/sl/<%=r("new_image")%>" width="<%=IIf(web_clsaa = "True", new_photo_width, 120)%>" style="float:left;margin-right:8px" /><% End If %><a href="<%=u%>" target="_blank"><b><%=t%></b></a> <span class="string_12_999999"><%=CDate(r("new_shijian")).ToString("yyyy-MM-dd")%></span><br /><%=Left(ubb.LoseHtml(r("new_nr")), 120)%></div>
<% Else %>
<div style="line-height:26px;border-bottom:1px dashed #ddd"><span style="float:right" class="string_12_999999"><%=CDate(r("new_shijian")).ToString("yyyy-MM-dd")%></span><% If r("new_top") Then %>[置顶] <% End If %><a href="<%=u%>" target="_blank"><%=t%></a></div>
<% If news_tbclass = "class-1" And (news_int + 1) Mod (for_j_int + 1) = 0 Then %><div style="height:12px"></div><% End If
End If
news_int += 1
Next %>
<div style="clear:both"><asp:Label ID="web_page" runat="server" /></div></div>
