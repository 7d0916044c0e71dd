<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlP" %>
<div style="border:1px solid #ccc;margin-bottom:8px"><div style="background:#f5f5f5;padding:0 8px;line-height:28px;font-weight:bold">阅读排行</div><ol style="padding:5px 8px;line-height:22px">
<% For Each r As DataRow In web_right_tb.Rows %><li style="white-space:nowrap;overflow:hidden"><span style="float:right" class="string_12_999999"><%=r("new_paihang")%></span><a href="<%=ubb.a_control_href(r("new_url"), "news_text.aspx?new_id=" & r("new_id"))%>" target="_blank"><%=ubb.news_bt_color(r("new_catgory") & r("new_bt"), r("new_bt_color"))%></a></li>
<% Next %></ol></div>
