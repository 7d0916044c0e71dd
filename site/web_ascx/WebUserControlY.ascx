<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlY" %>
<table width="100%" border="0" cellspacing="0" cellpadding="5" class="string_12" style="border:1px solid #d3dbe6;">
<tr><td colspan="3" bgcolor="#F6F6F6"><strong>在线订单</strong>　订单编号：<%=userxx(12)%></td></tr>
<tr><td width="130" rowspan="6" align="center"><img src="<%=ubb.url()%><%=shop_image_url%>" width="120" alt="<%=userxx(6)%>" /></td>
<td width="100" align="right">商品名称：</td><td><%=userxx(6)%></td></tr>
<tr><td align="right">商品货号：</td><td><%=userxx(7)%></td></tr>
<tr><td align="right">商品单价：</td><td>￥<%=userxx(9)%></td></tr>
<tr><td align="right">运输费用：</td><td>￥<%=userxx(10)%></td></tr>
<tr><td align="right">购买数量：</td><td><asp:TextBox ID="userxx8" runat="server" Width="60px"></asp:TextBox></td></tr>
<tr><td colspan="2">&nbsp;</td></tr>
<tr><td colspan="3" bgcolor="#F6F6F6"><strong>收货信息</strong>（带 * 为必填项）</td></tr>
<tr><td colspan="2" align="right">用 户 名：</td><td><asp:TextBox ID="dd_xm" runat="server" Width="200px"></asp:TextBox> *</td></tr>
<tr><td colspan="2" align="right">收货人姓名：</td><td><asp:TextBox ID="dd_sgname" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td colspan="2" align="right">联系电话：</td><td><asp:TextBox ID="dd_dh" runat="server" Width="200px"></asp:TextBox> *</td></tr>
<tr><td colspan="2" align="right">QQ 或MSN：</td><td><asp:TextBox ID="dd_qq" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td colspan="2" align="right">电子邮箱：</td><td><asp:TextBox ID="dd_email" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td colspan="2" align="right">邮政编码：</td><td><asp:TextBox ID="dd_yp" runat="server" Width="200px"></asp:TextBox></td></tr>
<tr><td colspan="2" align="right">联系地址：</td><td><asp:TextBox ID="dd_dz" runat="server" Width="400px"></asp:TextBox> *</td></tr>
<tr><td colspan="2" align="right">备　　注：</td><td><asp:TextBox ID="dd_nr" runat="server" TextMode="MultiLine" Rows="4" Width="400px"></asp:TextBox></td></tr>
<tr><td colspan="2">&nbsp;</td><td><asp:ImageButton ID="add_dd_ok" runat="server" AlternateText="提交订单" /> <span style="color:#FF0000;"><%=ddplay%></span></td></tr>
</table>
