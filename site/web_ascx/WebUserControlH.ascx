<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlH" %>
<% Dim css As DataRow = xml_tables.Tables("item").Rows(0)
For Each box As Object() In New Object() {New Object() {"新品上架", shop_tb1}, New Object() {"推荐商品", shop_tb2}, New Object() {"主推商品", shop_tb3}, New Object() {"精品商品", shop_tb4}, New Object() {"热销商品", shop_tb5}} %>
<div class="string_12" style="width:980px;margin:8px auto;border:1px solid #CCCCCC;overflow:hidden;<%=If(css("css_shop_hot_bgimages") = "", "", "background-image:url('" & css("css_shop_hot_bgimages") & "');")%>">
<div style="line-height:30px;padding-left:10px;font-weight:bold;color:<%=css("css_shop_hot_nav_text")%>;"><%=box(0)%></div>
<% For Each r As DataRow In box(1).Rows
Dim href As String = ubb.a_control_href(r("cp_shop_url"), ubb.url() & "shop_text.aspx?cp_id=" & r("cp_id")) %>
<div style="float:left;width:176px;height:210px;margin:8px;text-align:center;overflow:hidden;">
<a href="<%=href%>"><img src="<%=ubb.url()%>file_shopimages/sl/<%=r("cp_image")%>" width="150" height="150" border="0" alt="<%=r("cp_name")%>" /></a><br />
<a href="<%=href%>" style="color:<%=css("css_shop_hot_nav_texts")%>;"><%=r("cp_name")%></a><br />
<span style="color:#FF0000;">￥<%=If(r("cp_tj"), r("cp_tjjg"), ubb.user_shop_jg(r("cp_jg"), "False", r("cp_vipdz")))%></span>
<% If parrot_shop_dd = "True" Then %> <a href="<%=ubb.url()%>Shop_Goods.aspx?cp_id=<%=r("cp_id")%>">立即购买</a><% End If %>
</div>
<% Next %>
</div>
<% Next %>
