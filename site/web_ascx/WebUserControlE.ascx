<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlE" %>
<% Dim c As DataRow = xml_tables.Tables("item").Rows(0) %>
<style type="text/css">
#wz_nav a{display:block;height:<%=c("css_nwz_nav_height")%>px;line-height:<%=c("css_nwz_nav_height")%>px;padding-left:<%=c("css_wz_nav_margin_left")%>px;border-bottom:1px solid <%=c("css_nwz_nav_border")%>;color:<%=c("css_wz_nav_text")%>;font-size:<%=c("css_wz_nav_size")%>px;font-weight:<%=c("css_wz_nav_weight")%>;text-align:<%=c("css_wz_nav_align")%>;background:url('<%=c("css_wz_nav_bgimages")%>')}
#wz_nav a:hover{color:<%=c("css_wz_nav_hover")%>;background-image:url('<%=c("css_wz_nav_bgimagess")%>');text-decoration:none}
</style>
<div id="wz_nav" style="border:1px solid <%=c("css_nwz_nav_border")%>;border-bottom:0;margin-bottom:8px">
<% For Each r As DataRow In web_wz_nav_tb.Rows %><a href="<%=ubb.a_control_href(r("wz_url"), "information.aspx?wz_id=" & r("wz_id"))%>"><%=r("wz_bt")%></a>
<% Next %></div>
