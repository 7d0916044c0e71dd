<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlQ" %>
<div style="border:1px solid #ccc;margin-bottom:8px"><div style="background:#f5f5f5;padding:0 8px;line-height:28px;font-weight:bold">最新文章</div><ul style="padding:5px 8px;line-height:22px">
<% For Each r As DataRow In web_right_tb.Rows %><li style="white-space:nowrap;overflow:hidden"><a href="<%=ubb.a_control_href(r("new_url"), "news_text.aspx?new_id=" & r("new_id"))%>" target="_blank"><%=ubb.news_bt_color(r("new_catgory") & r("new_bt"), r("new_bt_color"))%></a></li>
<% Next %></ul></div>
