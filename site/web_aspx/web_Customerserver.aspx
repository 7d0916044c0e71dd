<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_Customerserver" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>在线客服</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
    <table width="100%" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="5">
        <tr bgcolor="#0066cc"><td style="color:#fff"><b>在线客服</b>
            <a href="web_Customerserver.aspx?category=CustomerClose" style="float:right;color:#fff">结束交谈</a></td></tr>
        <tr><td><iframe src="web_Customerserver_add.aspx" width="100%" height="420" frameborder="0" scrolling="auto"></iframe></td></tr>
    </table>
    </form>
    <% If Request.QueryString("category") = "CustomerClose" Then %><script type="text/javascript">window.close();</script><% End If %>
</body>
</html>
