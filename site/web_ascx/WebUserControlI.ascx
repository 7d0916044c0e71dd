<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlI" %>
<% Dim c As DataRow = xml_tables.Tables("item").Rows(0)
For Each l As DataRow In news_tb.Rows
Dim n As DataTable = ubb.tables("select top 8 new_id,new_url,new_bt,new_catgory,new_bt_color,new_image,new_shijian from wn_new where new_verify='已审' and (" & ubb.select_newssql(l("new_lei_id")) & ")" & IIf(l("new_lei_photo"), " and new_image<>'False'", "") & " order by new_top desc,new_id desc") %>
<div style="border:1px solid <%=c("css_news_tables_border")%>;margin-bottom:8px;overflow:hidden">
<div style="background:#f5f5f5 url('<%=c("css_news_tables_bgimages")%>');padding:0 8px;line-height:30px"><a href="news_tables.aspx?new_lei=<%=l("new_lei_id")%>" style="float:right">更多</a><b style="font-size:14px"><%=l("new_lei_bt")%></b></div>
<ul style="padding:<%=c("css_news_tables_textpadding")%>px 8px;line-height:24px;color:<%=c("css_news_tables_text")%>">
<% For Each r As DataRow In n.Rows
Dim u As String = ubb.a_control_href(r("new_url"), "news_text.aspx?new_id=" & r("new_id"))
If l("new_lei_photo") Then %><li style="float:left;width:25%;text-align:center"><a href="<%=u%>" target="_blank"><img src="file_newsimages/sl/<%=r("new_image")%>" width="160" height="120" /><br /><%=r("new_bt")%></a></li>
<% Else %><li><span style="float:right" class="string_12_999999"><%=CDate(r("new_shijian")).ToString("yyyy-MM-dd")%></span><a href="<%=u%>" target="_blank"><%=ubb.news_bt_color(r("new_catgory") & r("new_bt"), r("new_bt_color"))%></a></li>
<% End If
Next %></ul></div>
<% Next %>
