<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_return_url" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server"><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>红币充值结果</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<table cellpadding="4" style="margin:8px">
<tr><td align="right">验证结果：</td><td><asp:Label ID="lbVerify" runat="server" ForeColor="Red" /></td></tr>
<tr><td align="right">支付宝交易号：</td><td><asp:Label ID="lbTrade_no" runat="server" /></td></tr>
<tr><td align="right">订单号：</td><td><asp:Label ID="lbOut_trade_no" runat="server" /></td></tr>
<tr><td align="right">金额：</td><td><asp:Label ID="lbTotal_fee" runat="server" /></td></tr>
<tr><td align="right">名称：</td><td><asp:Label ID="lbSubject" runat="server" /></td></tr>
<tr><td align="right">内容：</td><td><asp:Label ID="lbBody" runat="server" /></td></tr>
<tr><td align="right">付款账号：</td><td><asp:Label ID="lbBuyer_email" runat="server" /></td></tr>
<tr><td align="right">交易状态：</td><td><asp:Label ID="lbTrade_status" runat="server" /></td></tr>
<tr><td></td><td><a href="../usercontrolpanel.aspx">返回会员中心</a></td></tr>
</table>
</form></body>
</html>
