<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlN" %>
<% For Each l As DataRow In news_tb.Rows
Dim n As DataTable = ubb.tables("select top " & IIf(l("new_lei_photo"), class_sing(8), class_sing(7)) & " new_id,new_url,new_bt,new_catgory,new_bt_color,new_image from wn_new where new_verify='已审' and (" & ubb.select_newssql(l("new_lei_id")) & ")" & IIf(l("new_lei_photo"), " and new_image<>'False'", "") & " order by new_top desc,new_id desc") %>
<div style="float:left;<%=class_sing(5)%><%=class_sing(6)%><%=class_sing(2)%>border-style:solid;border-width:0 1px 1px;margin-bottom:8px">
<div style="<%=class_sing(0)%>background-color:#f5f5f5;line-height:28px;padding:0 8px"><a href="news_tables.aspx?new_lei=<%=l("new_lei_id")%>" style="float:right">更多</a><b style="<%=class_sing(4)%>background-repeat:no-repeat;background-position:left center;padding-left:16px;<%=class_sing(1)%>"><%=l("new_lei_bt")%></b></div>
<ul style="<%=class_sing(9)%><%=class_sing(10)%>padding:5px 0;line-height:22px;overflow:hidden">
<% For Each r As DataRow In n.Rows
Dim u As String = ubb.a_control_href(r("new_url"), "news_text.aspx?new_id=" & r("new_id"))
If l("new_lei_photo") Then %><li style="float:left;width:100px;margin-left:1px;text-align:center"><a href="<%=u%>" target="_blank"><img src="file_newsimages/sl/<%=r("new_image")%>" width="96" height="72" /><br /><%=r("new_bt")%></a></li>
<% Else %><li style="<%=class_sing(3)%>background-repeat:no-repeat;background-position:left center;padding-left:12px;<%=IIf(class_sing(7) = "22", "float:left;width:46%;", "")%>white-space:nowrap;overflow:hidden"><a href="<%=u%>" target="_blank"><%=ubb.news_bt_color(r("new_catgory") & r("new_bt"), r("new_bt_color"))%></a></li>
<% End If
Next %></ul></div>
<% Next %>
<div style="clear:both"></div>
