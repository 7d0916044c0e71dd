<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlX" %>
<% Dim r As DataRow = cp_dt.Rows(0) %>
<table width="100%" border="0" cellspacing="0" cellpadding="5" class="string_12" style="border:1px solid #d3dbe6;margin-top:8px;">
<tr><td width="340" align="center" valign="top" rowspan="2"><img src="<%=ubb.url()%>file_shopimages/<%=r("cp_image")%>" <%=str%> alt="<%=r("cp_name")%>" /></td>
<td valign="top"><table width="100%" border="0" cellspacing="0" cellpadding="3">
<tr><td bgcolor="#F6F6F6"><strong><%=r("cp_name")%></strong><% If r("cp_tj") Then %>　特价：<span style="color:#FF0000;">￥<%=r("cp_tjjg")%></span><% End If %></td></tr>
<% Dim names As New System.Collections.Generic.Dictionary(Of String, String) From {{"cp_jg", "商品价格"}, {"cp_yf", "运输费用"}, {"cp_cs", "商品成色"}, {"cp_sj", "上架时间"}, {"cp_hh", "商品货号"}}
For Each item As String In shopshowItem_sing.Split("|"c)
If names.ContainsKey(item) Then %>
<tr><td><%=names(item)%>：<%=r(item)%></td></tr>
<% End If
Next %>
<asp:Label ID="shop_text_annex_lable" runat="server"></asp:Label>
</table></td></tr>
<tr><td valign="bottom"><%=ubb.fnbb(pz_cp_dt.Rows(0)("pz_cn"))%><br /><%=ubb.fnbb(pz_cp_dt.Rows(0)("pz_zhifu"))%></td></tr>
</table>
