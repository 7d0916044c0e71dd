<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_user_youqing_add" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>申请友情链接</title>
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <link href="../web_css/textbox.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/button.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
    <table width="100%" border="0" cellspacing="2" cellpadding="0">
        <tr>
            <td width="80">网站名称：</td>
            <td><asp:TextBox ID="youqing_url_name" runat="server" Width="200px"></asp:TextBox></td>
        </tr>
        <tr>
            <td>网站域名：</td>
            <td><asp:TextBox ID="youqing_url_com" runat="server" Width="200px"></asp:TextBox></td>
        </tr>
        <tr>
            <td></td>
            <td><asp:Button ID="youqing_url_ok" runat="server" Text="提交申请" />
                <asp:Label ID="youqing_url_ts" runat="server" ForeColor="Red"></asp:Label></td>
        </tr>
    </table>
    </form>
</body>
</html>
