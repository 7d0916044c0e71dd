<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlM" %>
<table width="100%" border="0" cellspacing="0" cellpadding="5" class="string_12" style="border:1px solid #d3dbe6;">
<tr bgcolor="#F6F6F6"><td colspan="2"><strong>商品名称</strong></td><td><strong>单价</strong></td><td><strong>数量</strong></td><td><strong>小计</strong></td><td><strong>操作</strong></td></tr>
<% Dim sum As Double = 0
If shop_trolley Is Nothing Then %>
<tr><td colspan="6" align="center">购物车中还没有商品。</td></tr>
<% Else
For Each item As String In shop_trolley
Dim a() As String = item.Split("|"c)
Dim t As DataTable = ubb.tables("select cp_id,cp_name,cp_image,cp_jg,cp_tj,cp_tjjg,cp_vipdz from wn_cp where cp_id=" & Val(a(0)))
If t.Rows.Count > 0 And a.Length > 1 Then
Dim r As DataRow = t.Rows(0), sl As Integer = Val(a(1))
Dim dj As Double = If(r("cp_tj"), r("cp_tjjg"), ubb.user_shop_jg(r("cp_jg"), "False", r("cp_vipdz")))
sum += dj * sl %>
<tr><td width="60"><img src="<%=ubb.url()%>file_shopimages/sl/<%=r("cp_image")%>" width="50" height="50" alt="" /></td>
<td><a href="<%=ubb.url()%>shop_text.aspx?cp_id=<%=r("cp_id")%>"><%=r("cp_name")%></a></td><td>￥<%=dj%></td>
<td><% If sl > 1 Then %><a href="shoptrolley.aspx?shop=<%=Server.UrlEncode(item)%>&amp;shop_sl_dow=<%=Server.UrlEncode(r("cp_id") & "|" & (sl - 1))%>">－</a><% End If %> <%=sl%> <a href="shoptrolley.aspx?shop=<%=Server.UrlEncode(item)%>&amp;shop_sl_up=<%=Server.UrlEncode(r("cp_id") & "|" & (sl + 1))%>">＋</a></td>
<td>￥<%=dj * sl%></td><td><a href="shoptrolley.aspx?delete=<%=Server.UrlEncode(item)%>">删除</a></td></tr>
<% End If
Next
End If
Dim yf As Double = ubb.xml_tables("web_config.xml", "pz_yf") %>
<tr bgcolor="#F6F6F6"><td colspan="6" align="right">商品合计：￥<span id="trolley_sum"><%=sum%></span>　运费：￥<%=yf%>　订单总计：￥<%=sum + yf%>　<asp:LinkButton ID="trolley_delete_all" runat="server">清空购物车</asp:LinkButton></td></tr>
</table>
<table width="100%" border="0" cellspacing="0" cellpadding="5" class="string_12" style="border:1px solid #d3dbe6;margin-top:8px;">
<tr><td colspan="2" bgcolor="#F6F6F6"><strong>收货信息</strong>（带 * 为必填项）　订单编号：<asp:Label ID="shop_trolley_dd_bh" runat="server"></asp:Label></td></tr>
<tr><td width="120" align="right">用 户 名：</td><td><asp:TextBox ID="dd_xm" runat="server" Width="200px"></asp:TextBox> *</td></tr>
<tr><td align="right">收货人姓名：</td><td><asp:TextBox ID="dd_sgname" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td align="right">联系电话：</td><td><asp:TextBox ID="dd_dh" runat="server" Width="200px"></asp:TextBox> *</td></tr>
<tr><td align="right">QQ 或MSN：</td><td><asp:TextBox ID="dd_qq" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td align="right">电子邮箱：</td><td><asp:TextBox ID="dd_email" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td align="right">邮政编码：</td><td><asp:TextBox ID="dd_yp" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td align="right">联系地址：</td><td><asp:TextBox ID="dd_dz" runat="server" Width="400px"></asp:TextBox> *</td></tr>
<tr><td align="right">备　　注：</td><td><asp:TextBox ID="dd_nr" runat="server" TextMode="MultiLine" Rows="4" Width="400px"></asp:TextBox></td></tr>
<tr><td>&nbsp;</td><td><asp:ImageButton ID="trolley_ok" runat="server" AlternateText="提交订单" /> <span style="color:#FF0000;"><%=ddplay%></span></td></tr>
</table>
