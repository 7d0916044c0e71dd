<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_diaocha" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>网站调查</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/button.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
    <div class="string_12" style="border:1px solid <%=ubb.xml_tables("web_css.xml", "css_dc_xs_border")%>;color:<%=ubb.xml_tables("web_css.xml", "css_dc_xs_text")%>;background-image:url('<%=ubb.xml_tables("web_css.xml", "css_dc_xs_bgimages")%>');padding:6px">
        <b><%=dc_title%></b>
        <asp:RadioButtonList ID="dc_list" runat="server" RepeatLayout="Flow" RepeatDirection="Vertical"></asp:RadioButtonList><br />
        <asp:Button ID="dc_ok" runat="server" Text="投票" />
        <asp:Label ID="dc_ts" runat="server" ForeColor="Red"></asp:Label>
        <div class="string_12_999999" style="margin-top:5px">
            <% For Each r As Data.DataRow In dc_tb.Rows %><%=r("dc_bt")%>：<%=r("dc_jg")%> 票<br /><% Next %>
        </div>
    </div>
    </form>
</body>
</html>
