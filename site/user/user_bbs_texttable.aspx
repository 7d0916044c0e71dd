<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_bbs_texttable" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head>
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>我的主题</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/button.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
    <table width="100%" border="1" bordercolor="#e5e5e5" cellspacing="0" cellpadding="6" class="string_12">
        <tr bgcolor="#f5f5f5">
            <td width="30" align="center"><input type="checkbox" onclick="var c=document.getElementsByName('bbs_int_id');for(var i=0;i<c.length;i++)c[i].checked=this.checked;" /></td>
            <td>主题</td>
            <td width="160" align="center">发表时间</td>
        </tr>
        <asp:Repeater ID="bbs_Repeater" runat="server">
            <ItemTemplate>
        <tr>
            <td align="center"><input type="checkbox" name="bbs_int_id" value="<%# Eval("bbs_text_id") %>" /></td>
            <td><a href="../BBS_Text.aspx?text_id=<%# Eval("bbs_text_id") %>" target="_blank"><%# Server.HtmlEncode(Eval("bbs_text_title")) %></a></td>
            <td align="center"><%# Eval("bbs_text_time") %></td>
        </tr>
            </ItemTemplate>
        </asp:Repeater>
    </table>
    <div style="padding:6px;"><asp:Button ID="new_quantity_delete" runat="server" Text="删除选中主题" /></div>
    <asp:Label ID="web_page" runat="server"></asp:Label>
    </form>
</body>
</html>
