<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_user_notepad" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>会员备忘录</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_user.aspx">会员列表</a> &gt; 会员备忘录</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="15%" height="25">时间</th><th>内容</th><th width="8%">删除</th></tr>
        <% For Each r As DataRow In user_notepad_tb.Rows %>
        <tr><td height="25" align="center"><%= r("user_notepad_time") %></td><td><%= r("user_notepad_text") %></td>
            <td align="center"><a href="admin_user_notepad.aspx?user_id=<%= Server.UrlEncode(ubb.query_string("user_id")) %>&amp;delete_notdpad=True&amp;notdpad_id=<%= r("user_notepad_id") %>" onclick="return confirm('你确认要删除此备忘吗？');"><img src="image/delete.gif" alt="删除" /></a></td></tr>
        <% Next %>
    </table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">添加备忘</th></tr>
        <tr><td width="15%" height="30" align="right">时间：</td><td><asp:TextBox ID="user_notepad_time" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td align="right">内容：</td><td><asp:TextBox ID="user_notepad_text" runat="server" TextMode="MultiLine" Rows="6" Width="90%"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="pl_hf_ok" runat="server" Text="添加备忘" /> <asp:Label ID="user_notepad_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
