<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_Customer_auto" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>智能交谈管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>智能交谈管理</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="6%" height="25">选择</th><th>检索关键字</th><th width="20%">时间</th><th width="8%">修改</th></tr>
        <asp:Repeater ID="data_auto" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><input type="checkbox" name="auto_id" value="<%# Eval("auto_id") %>" /></td><td><%# Eval("auto_key") %></td><td align="center"><%# Eval("auto_time") %></td>
            <td align="center"><a href="admin_Customer_auto.aspx?up_auto=True&amp;auto_id=<%# Eval("auto_id") %>">修改</a></td></tr>
        </ItemTemplate></asp:Repeater>
        <tr><td colspan="4" height="30"><input type="checkbox" onclick="sel(this,'auto_id')" />全选 <asp:Button ID="delete_auto_ok" runat="server" Text="删除所选" OnClientClick="return confirm('你确认要删除所选记录吗？');" /></td></tr>
    </table>
    <asp:Label ID="web_page" runat="server"></asp:Label>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">添加/修改自动回复</th></tr>
        <tr><td width="15%" height="30" align="right">检索关键字：</td><td><asp:TextBox ID="add_auto_key" runat="server" CssClass="lvsetext440x22"></asp:TextBox> <span class="huise12">正则表达式</span></td></tr>
        <tr><td align="right">对应回复：</td><td><asp:TextBox ID="add_auto_txt" runat="server" TextMode="MultiLine" Rows="5" Width="90%"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="add_auto_ok" runat="server" Text="添加记录" /> <asp:Button ID="up_auto_ok" runat="server" Text="修改记录" Enabled="False" /> <asp:Label ID="add_auto_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
