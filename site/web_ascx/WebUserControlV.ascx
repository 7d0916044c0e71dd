<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlV" %>
<% Dim q As String = ubb.url() & "shop_tables.aspx?cp_lei=" & ubb.query_string("cp_lei") & "&cp_pp_lei=" & ubb.query_string("cp_pp_lei") & "&web_dh_sou_lei=" & ubb.query_string("web_dh_sou_lei") & "&sou=" & Server.UrlEncode(ubb.query_string("sou")) & "&order=" %>
<div class="string_12" style="border:1px solid #CCCCCC;line-height:30px;padding:0 10px;">排序：<a href="<%=q%>">默认</a> | <a href="<%=q%>jg_desc">价格从高到低</a> | <a href="<%=q%>jg_asc">价格从低到高</a> | <a href="<%=q%>tjjg_desc">特价</a> | <a href="<%=q%>cp_zt">主推</a> | <a href="<%=q%>cp_newzt">新品</a> | <a href="<%=q%>cp_goodzt">精品</a> | <a href="<%=q%>cp_hotzt">热销</a>
<span style="float:right;">支付方式：<%=Replace(Replace(Replace(Replace(payPlatform_sing, "|", "、"), "noweb", "货到付款"), "redb", "红币支付"), "alipay", "支付宝")%></span></div>
<div class="string_12" style="overflow:hidden;">
<% For Each r As DataRow In shop_tables.Rows
Dim href As String = ubb.a_control_href(r("cp_shop_url"), ubb.url() & "shop_text.aspx?cp_id=" & r("cp_id")) %>
<div class="shop_v_item" style="float:left;width:230px;height:230px;margin:6px 0 0 6px;text-align:center;overflow:hidden;">
<a href="<%=href%>"><img src="<%=ubb.url()%>file_shopimages/sl/<%=r("cp_image")%>" width="150" height="150" border="0" alt="<%=r("cp_name")%>" /></a><br />
<a href="<%=href%>"><%=r("cp_name")%></a><% If r("cp_newzt") Then %> <span style="color:#FF6600;">新品</span><% End If %><% If r("cp_hotzt") Then %> <span style="color:#FF0000;">热销</span><% End If %><br />
<% If r("cp_tj") Then %>特价：<span style="color:#FF0000;">￥<%=r("cp_tjjg")%></span><% Else %>价格：<span style="color:#FF0000;">￥<%=r("cp_jg")%></span><% End If %><br />
<span style="color:#999999;"><%=r("cp_bz")%></span>
</div>
<% Next %>
</div>
<asp:Label ID="web_page" runat="server"></asp:Label>
