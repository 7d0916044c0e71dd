<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControlL" %>
<div style="border:1px solid #ccc;margin-bottom:8px"><div style="background:#f5f5f5;padding:0 8px;line-height:28px;font-weight:bold">在线留言</div>
<table style="margin:8px" cellpadding="3">
<tr><td align="right">留言类型：</td><td><asp:DropDownList ID="ly_lei" runat="server" /></td></tr>
<tr><td align="right">您的姓名：</td><td><asp:TextBox ID="ly_name" runat="server" MaxLength="50" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">联系电话：</td><td><asp:TextBox ID="ly_dh" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">QQ或MSN：</td><td><asp:TextBox ID="ly_qq" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">电子邮件：</td><td><asp:TextBox ID="ly_mail" runat="server" MaxLength="100" /></td></tr>
<tr><td align="right">联系地址：</td><td><asp:TextBox ID="ly_dz" runat="server" Width="300" MaxLength="255" /></td></tr>
<tr><td align="right">留言主题：</td><td><asp:TextBox ID="ly_bt" runat="server" Width="300" MaxLength="100" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">留言内容：</td><td><asp:TextBox ID="ly_nr" runat="server" TextMode="MultiLine" Width="450" Height="120" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">验证码：</td><td><asp:TextBox ID="add_ly_captcha" runat="server" Width="60" MaxLength="4" /> <img src="<%=ubb.url()%>web_aspx/web_captcha.aspx" alt="看不清？点击换一张" style="cursor:pointer;vertical-align:middle" onclick="this.src=this.src.split('?')[0]+'?'+Math.random()" /></td></tr>
<tr><td></td><td><asp:Button ID="web_liuyan_ok" runat="server" Text="提交留言" /> <asp:Label ID="liuyants" runat="server" ForeColor="Red" /></td></tr>
</table></div>
<asp:Repeater ID="message_table" runat="server"><ItemTemplate><div style="border:1px solid #ccc;margin-bottom:8px">
<div style="background:#f5f5f5;padding:0 8px;line-height:28px">[<%# Eval("ly_lei") %>] <b><%# Eval("ly_bt") %></b>　<span class="string_12_999999"><%# Eval("ly_name") %> 留言于 <%# Eval("ly_sj") %></span></div>
<div style="padding:8px"><%# Eval("ly_nr") %></div><%# IIf(Eval("ly_reply") <> "", "<div style=""padding:8px;border-top:1px dashed #ccc;color:#c00"">管理员回复：" & Eval("ly_reply") & "</div>", "") %></div>
</ItemTemplate></asp:Repeater>
<asp:Label ID="web_page" runat="server" />
