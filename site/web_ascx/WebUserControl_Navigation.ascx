<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControl_Navigation" %>
<% Dim c As DataRow = xml_tables.Tables("item").Rows(0) %>
<style type="text/css">
#nav{width:<%=c("css_nav_width")%>px;height:<%=c("css_nav_height")%>px;margin:<%=c("css_nav_margin_top")%>px auto <%=c("css_nav_margin_bottom")%>px;padding:<%=c("css_nav_padding_top")%>px <%=c("css_nav_padding_right")%>px <%=c("css_nav_padding_bottom")%>px <%=c("css_nav_padding_left")%>px;background:<%=c("css_nav_background_color")%> url('<%=c("css_nav_bgimages")%>')}
#nav li{float:left;position:relative;width:<%=c("css_nav_itemwidth")%>px;line-height:<%=c("css_nav_height")%>px;text-align:<%=c("css_nev_itemtextalign")%>;margin:<%=c("css_nav_itemmargin_top")%>px <%=c("css_nav_itemmargin_right")%>px <%=c("css_nav_itemmargin_bottom")%>px <%=c("css_nav_itemmargin_left")%>px;padding:<%=c("css_nav_itempadding_top")%>px <%=c("css_nav_itempadding_right")%>px <%=c("css_nav_itempadding_bottom")%>px <%=c("css_nav_itempadding_left")%>px;background:url('<%=c("nav_itembgimg")%>') <%=c("nav_itembgimg_background_repeat")%> <%=c("nav_itembgimg_background_position")%>}
#nav li:hover{background:url('<%=c("nav_itembgimgs")%>') <%=c("nav_itembgimgs_background_repeat")%> <%=c("nav_itembgimgs_background_position")%>}
#nav a{display:block;color:<%=c("css_nav_text")%>;font-size:<%=c("css_nav_textsize")%>px}#nav a:hover{color:<%=c("css_nav_texts")%>;text-decoration:none}
#nav li ul{display:none;position:absolute;left:0;z-index:9;width:100%}#nav li:hover ul{display:block}
#nav li li{float:none;margin:0;padding:0;line-height:28px;background:<%=c("css_navs_background_color")%>;border-bottom:1px solid <%=c("css_navs_border_bottom_color")%>}
#nav li li:hover{background:<%=c("css_navs_background_colors")%>;border-bottom-color:<%=c("css_navs_border_bottom_colors")%>}
#nav li li a{color:<%=c("css_navs_text")%>;font-size:12px}#nav li li a:hover{color:<%=c("css_navs_hover_text")%>}
</style>
<div id="nav"><ul>
<% For Each r As DataRow In Repeater_a_tb.Rows %><li><a href="<%=r("n_url")%>" target="<%=r("n_open")%>" title="<%=r("n_sm")%>"><%=r("n_bt")%></a><% Dim s As DataTable = ubb.tables("select n_url,n_bt,n_open from wn_nav where n_fid=" & r("n_id") & " order by n_px asc")
If s.Rows.Count > 0 Then %><ul><% For Each t As DataRow In s.Rows %><li><a href="<%=t("n_url")%>" target="<%=t("n_open")%>"><%=t("n_bt")%></a></li><% Next %></ul><% End If %></li>
<% Next %></ul></div>
