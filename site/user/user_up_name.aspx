<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_up_name" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>修改资料</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>修改资料</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right">用户名：</td><td><asp:TextBox ID="user_uid" runat="server" ReadOnly="True" /></td></tr>
<tr><td align="right">真实姓名：</td><td><asp:TextBox ID="user_name" runat="server" MaxLength="50" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">性别：</td><td><asp:DropDownList ID="user_sec" runat="server"><asp:ListItem>男</asp:ListItem><asp:ListItem>女</asp:ListItem><asp:ListItem Value="">保密</asp:ListItem></asp:DropDownList></td></tr>
<tr><td align="right">联系电话：</td><td><asp:TextBox ID="user_dh" runat="server" MaxLength="50" /> <span style="color:red">*</span></td></tr>
<tr><td align="right">QQ：</td><td><asp:TextBox ID="user_QQ" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">电子邮箱：</td><td><asp:TextBox ID="user_mial" runat="server" MaxLength="100" /></td></tr>
<tr><td align="right">邮政编码：</td><td><asp:TextBox ID="user_yz" runat="server" MaxLength="50" /></td></tr>
<tr><td align="right">联系地址：</td><td><asp:TextBox ID="user_dz" runat="server" MaxLength="255" Width="300" /></td></tr>
<tr><td align="right">头像：</td><td><img src="../file_editorfile/<%=user_img_sing%>" alt="头像" style="max-width:80px;vertical-align:middle" /> <asp:FileUpload ID="user_img" runat="server" /> JPG或GIF，不大于20KB</td></tr>
<tr><td align="right" valign="top">个性签名：</td><td><asp:TextBox ID="user_qm" runat="server" TextMode="MultiLine" Width="300" Height="60" /></td></tr>
<tr><td></td><td><asp:Button ID="up_zl_ok" runat="server" Text="保存修改" /> <asp:Label ID="up_zl_ts" runat="server" ForeColor="Red" /></td></tr>
</table>
</form></body>
</html>
