<%@ Control Language="vb" AutoEventWireup="false" Inherits="web_ascx_WebUserControl_UserRegister" %>
<div style="border:1px solid #ccc;margin:8px 0"><div style="background:#f5f5f5;padding:0 8px;line-height:28px;font-weight:bold">会员注册</div>
<% If web_user_add_ok = "True" Then %>
<div style="padding:20px"><%=user_dt.Rows(0)("pz_user_add_True")%><p><a href="User_Login.aspx">现在登录</a> | <a href="index.aspx">返回首页</a></p></div>
<% ElseIf ubb.xml_tables("web_config.xml", "pz_add_user_true") <> "True" Then %>
<div style="padding:20px;color:red">本站暂停开放会员注册，详情请联系管理员。</div>
<% Else %>
<div style="padding:8px"><%=user_dt.Rows(0)("pz_user_gg")%></div>
<table style="margin:8px" cellpadding="3">
<tr><td align="right">用户名：</td><td><asp:TextBox ID="user_uid" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span> 不少于5个字符</td></tr>
<tr><td align="right">密码：</td><td><asp:TextBox ID="user_mima" runat="server" TextMode="Password" MaxLength="50" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span> 不少于8个字符</td></tr>
<tr><td align="right">确认密码：</td><td><asp:TextBox ID="user_mima2" runat="server" TextMode="Password" MaxLength="50" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">密码提示问题：</td><td><asp:TextBox ID="user_mimats" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">密码提示答案：</td><td><asp:TextBox ID="user_mimada" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">电子邮箱：</td><td><asp:TextBox ID="user_mial" runat="server" MaxLength="100" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span> 找回密码时使用</td></tr>
<tr><td align="right">真实姓名：</td><td><asp:TextBox ID="user_name" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">性别：</td><td><select name="user_sec"><option value="男">男</option><option value="女">女</option></select></td></tr>
<tr><td align="right">QQ：</td><td><asp:TextBox ID="user_qq" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td align="right">联系电话：</td><td><asp:TextBox ID="user_dh" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td align="right">邮政编码：</td><td><asp:TextBox ID="user_yz" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td align="right">联系地址：</td><td><asp:TextBox ID="user_dz" runat="server" MaxLength="255" Width="300" CssClass="text_autox22_cccccc" /></td></tr>
<tr><td align="right">推荐人：</td><td><asp:TextBox ID="user_recommend_uid" runat="server" MaxLength="50" CssClass="text_autox22_cccccc" /> 推荐人的用户名，可不填</td></tr>
<tr><td align="right">验证码：</td><td><asp:TextBox ID="user_captcha" runat="server" Width="60" MaxLength="4" CssClass="text_autox22_cccccc" /> <span style="color:red">*</span> <img src="<%=ubb.url()%>web_aspx/web_captcha.aspx" alt="看不清？点击换一张" style="cursor:pointer;vertical-align:middle" onclick="this.src=this.src.split('?')[0]+'?'+Math.random()" /></td></tr>
<tr><td align="right" valign="top">注册协议：</td><td><div style="width:450px;height:100px;overflow:auto;border:1px solid #ccc;padding:4px"><%=user_dt.Rows(0)("pz_userxy")%></div></td></tr>
<tr><td></td><td><asp:ImageButton ID="add_user_ok" runat="server" AlternateText="同意协议并注册" /> <asp:ImageButton ID="add_user_no" runat="server" AlternateText="重填" OnClientClick="this.form.reset();return false;" /></td></tr>
</table>
<% End If %>
</div>
