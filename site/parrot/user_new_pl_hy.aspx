<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_user_new_pl_hy" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>回应评论</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/button.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/textbox.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
    <table width="100%" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="8">
        <tr bgcolor="#f5f5f5"><td colspan="2"><strong>回应评论</strong></td></tr>
        <tr><td width="80" align="right" valign="top">回应内容：</td>
            <td><asp:TextBox ID="pl_hy" runat="server" TextMode="MultiLine" Rows="6" Width="96%"></asp:TextBox></td></tr>
        <tr><td align="right">验证码：</td>
            <td><asp:TextBox ID="pl_hy_captcha" runat="server" Width="60" MaxLength="6"></asp:TextBox>
                <img src="../web_aspx/web_captcha.aspx" alt="验证码" align="absmiddle" style="cursor:pointer;" onclick="this.src='../web_aspx/web_captcha.aspx?'+Math.random();" />
                <asp:Button ID="pl_hy_ok" runat="server" Text="提交回应" />
                <asp:Label ID="pl_hy_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
