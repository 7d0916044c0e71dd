<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlW" %>
<% For Each box As Object() In New Object() {New Object() {"最新商品", shop_tb1}, New Object() {"推荐商品", shop_tb2}, New Object() {"热销商品", shop_tb3}} %>
<div class="string_12" style="width:228px;border:1px solid #CCCCCC;margin-bottom:8px;">
<div style="line-height:28px;padding-left:8px;font-weight:bold;background-color:#F3F3F3;"><%=box(0)%></div>
<% For Each r As DataRow In box(1).Rows %>
<div style="line-height:24px;padding:0 8px;overflow:hidden;white-space:nowrap;"><a href="<%=ubb.a_control_href(r("cp_shop_url"), ubb.url() & "shop_text.aspx?cp_id=" & r("cp_id"))%>"><%=r("cp_name")%></a> <span style="color:#FF0000;">￥<%=If(r("cp_tj"), r("cp_tjjg"), ubb.user_shop_jg(r("cp_jg"), "False", r("cp_vipdz")))%></span></div>
<% Next %>
</div>
<% Next %>
