<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_ddadd" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>生成订单链接</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>生成订单链接</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="120">商品名称：</td><td><input type="text" name="dd_name" class="lvsetext440x22" /> *</td></tr>
<tr><td>商品货号：</td><td><input type="text" name="dd_spmunber" class="lvsetext150x22" /> *</td></tr>
<tr><td>单价：</td><td><input type="text" name="dd_howmoney" class="lvsetext50x22" /> *</td></tr>
<tr><td>数量：</td><td><input type="text" name="dd_spsl" class="lvsetext50x22" value="1" /> *</td></tr>
<tr><td>运费：</td><td><input type="text" name="dd_yf" class="lvsetext50x22" value="0" /> *</td></tr>
<tr><td>付款方式：</td><td><asp:DropDownList ID="dd_zffs" runat="server"><asp:ListItem Value="alipay">支付宝</asp:ListItem><asp:ListItem Value="noweb">货到付款</asp:ListItem><asp:ListItem Value="redb">红币支付</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:Button ID="Button1" runat="server" Text="生成链接代码" /></td></tr>
<tr><td>链接代码：</td><td><asp:TextBox ID="TextBox4" runat="server" TextMode="MultiLine" Rows="4" Width="98%"></asp:TextBox></td></tr>
</table>
</form>
</body>
</html>
