<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlF" %>
<% Dim c As DataRow = xml_tables.Tables("item").Rows(0)
For Each l As DataRow In left_news_tb.Rows
Dim n As DataTable = ubb.tables("select top 6 new_id,new_url,new_bt,new_catgory,new_bt_color,new_image from wn_new where new_verify='已审' and (" & ubb.select_newssql(l("new_lei_id")) & ")" & IIf(l("new_lei_photo"), " and new_image<>'False'", "") & " order by new_top desc,new_id desc") %>
<div style="width:<%=conrtonf_windtcss("228")%>px;border:1px solid <%=c("css_left_news_table_border")%>;margin-bottom:8px;overflow:hidden">
<div style="background:#f5f5f5 url('<%=c("css_left_news_table_bgimages")%>');padding:0 8px;line-height:28px"><a href="news_tables.aspx?new_lei=<%=l("new_lei_id")%>" style="float:right">更多</a><b><%=l("new_lei_bt")%></b></div>
<ul style="padding:5px 8px;line-height:22px;color:<%=c("css_left_news_table_text")%>">
<% For Each r As DataRow In n.Rows
Dim u As String = ubb.a_control_href(r("new_url"), "news_text.aspx?new_id=" & r("new_id"))
If l("new_lei_photo") Then %><li style="float:left;width:50%;text-align:center"><a href="<%=u%>" target="_blank"><img src="file_newsimages/sl/<%=r("new_image")%>" width="96" height="72" /><br /><%=r("new_bt")%></a></li>
<% Else %><li style="white-space:nowrap;overflow:hidden"><a href="<%=u%>" target="_blank"><%=ubb.news_bt_color(r("new_catgory") & r("new_bt"), r("new_bt_color"))%></a></li>
<% End If
Next %></ul></div>
<% Next %>
