<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_email_add" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>发送信件</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>发送信件</td></tr></table>
<asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
<table class="admintable" width="100%">
<tr><td width="120">收件人：</td><td><asp:UpdatePanel ID="admin_add_email_user_lei_UpdatePanel" runat="server"><ContentTemplate>
<asp:DropDownList ID="add_email_user_lei" runat="server" AutoPostBack="True"></asp:DropDownList>
<asp:DropDownList ID="add_email_your_name" runat="server" Visible="False"></asp:DropDownList>
<asp:TextBox ID="add_email_your_names" runat="server" Visible="False" CssClass="lvsetext150x22"></asp:TextBox>
</ContentTemplate></asp:UpdatePanel></td></tr>
<tr><td>发送方式：</td><td><asp:RadioButtonList ID="add_email_post" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Selected="True">站内信件</asp:ListItem><asp:ListItem>电子邮件</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>标题：</td><td><asp:TextBox ID="add_email_bt" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>内容：<br />可用标签：[!--用户名--] [!--密码--] [!--真实姓名--]</td><td><asp:TextBox ID="add_email_nr" runat="server" TextMode="MultiLine" Rows="12" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="add_email_ok" runat="server" Text="发送" /> <asp:Label ID="add_email_ts" runat="server" ForeColor="Red"></asp:Label> <a href="admin_email.aspx?email=%E5%8F%91%E4%BB%B6%E7%AE%B1">发件箱</a></td></tr>
</table>
</form>
</body>
</html>
