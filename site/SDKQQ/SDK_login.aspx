<%@ Page Language="vb" AutoEventWireup="false" Inherits="SDKQQ_SDK_login" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>QQ登录</title></head>
<body><form id="form1" runat="server"><div style="font-size:12px;padding:20px">QQ登录失败，请返回 <a href="../User_Login.aspx">会员登录</a> 重试。</div></form></body>
</html>
