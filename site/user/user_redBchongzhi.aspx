<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_redBchongzhi" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>红币充值</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>红币充值</b></div>
<table cellpadding="4" style="margin:8px">
<tr><td align="right">充值金额：</td><td><asp:TextBox ID="TxtTotal_fee" runat="server" Width="80" Text="10" /> 元（1 元 = 1 个红币）</td></tr>
<tr><td align="right">付款方式：</td><td><input type="radio" name="pay_bank" value="directPay" checked="checked" /> 支付宝余额　<input type="radio" name="pay_bank" value="ICBCB2C" /> 工商银行　<input type="radio" name="pay_bank" value="CMB" /> 招商银行　<input type="radio" name="pay_bank" value="CCB" /> 建设银行</td></tr>
<tr><td></td><td><asp:ImageButton ID="ImageButton1" runat="server" AlternateText="确认充值" ImageUrl="../web_aspx/web_aspx_inages/img-38.GIF" /></td></tr>
</table>
</form></body>
</html>
