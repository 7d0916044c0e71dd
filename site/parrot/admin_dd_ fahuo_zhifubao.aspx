<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_dd__fahuo_zhifubao" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>确认发货</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>确认发货</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="100">支付宝交易号：</td><td><%= Server.HtmlEncode(ubb.query_string("queren_id")) %></td></tr>
<tr><td>物流公司：</td><td><asp:DropDownList ID="Logistics_name" runat="server"><asp:ListItem>EMS</asp:ListItem><asp:ListItem>顺丰速运</asp:ListItem><asp:ListItem>申通快递</asp:ListItem><asp:ListItem>圆通速递</asp:ListItem><asp:ListItem>中通快递</asp:ListItem><asp:ListItem>韵达快递</asp:ListItem><asp:ListItem>中国邮政</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>运单号：</td><td><asp:TextBox ID="Invoice_no" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="Button1" runat="server" Text="确认发货" /></td></tr>
</table>
</form>
</body>
</html>
