<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_news_diaocha" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>投票调查</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/button.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
    <table width="100%" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="5" class="string_12">
        <tr bgcolor="#f5f5f5"><td colspan="2"><b>投票调查</b></td></tr>
        <% For Each r As Data.DataRow In wn_new_dc_tb.Rows %>
        <tr><td><label><input type="radio" name="new_dc_radio" value="<%=r("wn_dc_id")%>" /> <%=r("wn_dc_bt")%></label></td>
            <td width="70" class="string_12_999999"><%=r("wn_dc_int")%> 票</td></tr>
        <% Next %>
        <tr><td colspan="2"><asp:Button ID="new_dc_ok" runat="server" Text="投票" />
            <asp:Label ID="new_dc_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
