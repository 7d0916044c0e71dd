<%@ Control Language="vb" %>
<%-- Page footer (no part provides it): approved friend links by category, and the site name. --%>
<% Dim ubb As New functionubb, x As New DataSet
x.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
Dim c As DataRow = x.Tables("item").Rows(0) %>
<div style="width:978px;margin:8px auto;padding:4px 0;line-height:24px;border:1px solid <%=c("css_youqing_table_border")%>;background:<%=c("css_youqing_table_bgcorlor")%>">
<% For Each l As DataRow In ubb.tables("select yq_lei_id,yq_lei_name from wn_yq_lei order by yq_lei_id").Rows %><div style="padding:0 8px"><span style="color:<%=c("css_youqing_table_leitext")%>"><%=l("yq_lei_name")%>：</span>
<% For Each r As DataRow In ubb.tables("select yq_name,yq_dz from wn_yq where yq_verify='已审' and yq_lei='" & l("yq_lei_id") & "' order by yq_id").Rows %><a href="<%=r("yq_dz")%>" target="_blank" style="margin-right:10px;color:<%=c("css_youqing_table_text")%>"><%=r("yq_name")%></a><% Next %></div>
<% Next %></div>
<div style="text-align:center;line-height:30px" class="string_12_999999">Copyright © <%=ubb.xml_tables("web_config.xml", "pz_name")%></div>
