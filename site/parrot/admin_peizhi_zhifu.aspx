<%@ Page Language="vb" AutoEventWireup="false" Inherits="b2b_parrot_admin_peizhi_zhifu" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>支付宝设置</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>支付宝设置</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="140">支付宝账号：</td><td><asp:TextBox ID="pz_tb_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>合作者身份(PID)：</td><td><asp:TextBox ID="pz_tb_id" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>安全校验码(Key)：</td><td><asp:TextBox ID="pz_tb_mima" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="up_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
