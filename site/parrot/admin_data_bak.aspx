<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_data_bak" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>数据库备份与恢复</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>数据库备份与恢复</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td height="30" colspan="3"><asp:Button ID="Button1" runat="server" Text="立即备份数据库" /></td></tr>
        <tr><th width="6%" height="25">选择</th><th>备份文件</th><th width="20%">操作</th></tr>
        <asp:Repeater ID="data_bak" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><input type="checkbox" name="mdb_bak_name" value="<%# Eval("imagename") %>" /></td><td><%# Eval("imagename") %></td>
            <td align="center"><a href="admin_data_bak.aspx?mdb_bak_DownLoad=<%# Server.UrlEncode(Eval("imagename")) %>">下载</a> | <a href="admin_data_bak.aspx?mdb_bak_back=<%# Server.UrlEncode(Eval("imagename")) %>" onclick="return confirm('恢复将覆盖当前数据库，确认恢复吗？');">恢复</a></td></tr>
        </ItemTemplate></asp:Repeater>
        <tr><td colspan="3" height="30"><input type="checkbox" onclick="sel(this,'mdb_bak_name')" />全选 <asp:Button ID="mdb_delete" runat="server" Text="删除所选" OnClientClick="return confirm('你确认要删除所选备份吗？');" /></td></tr>
    </table>
    </form>
</body>
</html>
