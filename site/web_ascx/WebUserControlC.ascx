<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlC" %>
<% Dim c As DataRow = xml_tables.Tables("item").Rows(0) %>
<div style="border:1px solid <%=c("css_news_top_lefttable_border")%>;margin-bottom:8px"><div style="background:#f5f5f5 url('<%=c("css_news_top_lefttable_bgimages")%>');padding:0 8px;line-height:28px;font-weight:bold"><asp:Label ID="web_news_top_lefttable_bt" runat="server" /></div>
<ul style="padding:5px 8px;line-height:22px;list-style:inside url('<%=c("css_news_top_lefttable_pximages")%>');color:<%=c("css_news_top_lefttable_text")%>">
<asp:Repeater ID="Repeater" runat="server"><ItemTemplate><li><%# Eval("new_url") %><%# ubb.news_bt_color(Eval("new_catgory") & Eval("new_bt"), Eval("new_bt_color")) %></a></li>
</ItemTemplate></asp:Repeater></ul></div>
