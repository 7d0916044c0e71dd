<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlU" %>
<% Dim c As DataRow = xml_tables.Tables("item").Rows(0) %>
<div style="border:1px solid <%=c("css_shop_nav_border")%>;margin-bottom:8px"><div style="background:#f5f5f5 url('<%=c("css_shop_nav_bgimages")%>');padding:0 8px;line-height:28px;font-weight:bold">商品分类</div><ul style="padding:5px 8px;line-height:24px">
<% For Each r As DataRow In shop_nav_tb.Rows
shop_nav_tbs = ubb.tables("select cp_lei_id,cp_lei_bt from wn_cp_lei where cp_lei_fid=" & r("cp_lei_id") & " and cp_lei_verify='显示' order by cp_lei_px asc") %><li><a href="shop_tables.aspx?cp_lei=<%=r("cp_lei_id")%>" style="font-weight:bold;color:<%=c("css_shop_nav_text")%>"><%=r("cp_lei_bt")%></a>
<% For Each s As DataRow In shop_nav_tbs.Rows %><div style="padding-left:<%=c("css_shop_navs_imgpaddingleft")%>px;background:url('<%=c("css_shop_navs_img")%>') no-repeat left center"><a href="shop_tables.aspx?cp_lei=<%=s("cp_lei_id")%>" style="color:<%=c("css_shop_nav_texts")%>"><%=s("cp_lei_bt")%></a></div><% Next %></li>
<% Next %></ul></div>
<div style="border:1px solid <%=c("css_shop_nav_border")%>;margin-bottom:8px"><div style="background:#f5f5f5 url('<%=c("css_shop_pp_nav_bgimages")%>');padding:0 8px;line-height:28px;font-weight:bold">品牌导航</div><ul style="padding:5px 8px;line-height:24px">
<% For Each r As DataRow In shop_pp_nav_tb.Rows
shop_pp_nav_tbs = ubb.tables("select cp_pp_lei_id,cp_pp_lei_bt from wn_cp_pp_lei where cp_pp_lei_fid=" & r("cp_pp_lei_id") & " order by cp_pp_lei_px asc") %><li><a href="shop_tables.aspx?cp_pp_lei=<%=r("cp_pp_lei_id")%>" style="font-weight:bold;color:<%=c("css_shop_nav_text")%>"><%=r("cp_pp_lei_bt")%></a>
<% For Each s As DataRow In shop_pp_nav_tbs.Rows %><div style="padding-left:<%=c("css_shop_navs_imgpaddingleft")%>px;background:url('<%=c("css_shop_navs_img")%>') no-repeat left center"><a href="shop_tables.aspx?cp_pp_lei=<%=s("cp_pp_lei_id")%>" style="color:<%=c("css_shop_nav_texts")%>"><%=s("cp_pp_lei_bt")%></a></div><% Next %></li>
<% Next %></ul></div>
