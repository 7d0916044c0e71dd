<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlD" %>
<% Dim c As DataRow = xml_tables.Tables("item").Rows(0) %>
<div style="border:1px solid <%=c("css_news_pl_tables_border")%>;margin-bottom:8px"><div style="background:#f5f5f5 url('<%=c("css_news_pl_tables_bgimages")%>');padding:0 8px;line-height:28px;font-weight:bold">最新评论</div>
<ul style="padding:5px 8px;line-height:22px;list-style:inside url('<%=c("css_news_pl_tables_pximages")%>');color:<%=c("css_news_pl_tables_text")%>">
<% For Each r As DataRow In pl_tb.Rows %><li><a href="news_text.aspx?new_id=<%=r("pl_uid")%>" target="_blank"><%=r("pl_user_name")%></a></li>
<% Next %></ul></div>
