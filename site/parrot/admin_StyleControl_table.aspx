<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_StyleControl_table" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>模板管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>模板管理</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th height="25">模板文件</th><th width="30%">操作</th></tr>
        <% For Each f As String In diyaspx_files
               Dim n As String = System.IO.Path.GetFileNameWithoutExtension(f)
               If n = "" Then Continue For %>
        <tr><td height="25"><%= n %>.html</td><td align="center"><a href="admin_StyleControl.aspx?path=<%= Server.UrlEncode(n) %>">编辑模板</a> | <a href="../<%= n %>.aspx" target="_blank">浏览</a><% If n.StartsWith("diyaspx_") Then %> | <a href="admin_StyleControl_table.aspx?deletefile=True&amp;path=<%= Server.UrlEncode(n) %>" onclick="return confirm('删除模板和生成的页面，确认吗？');">删除</a><% End If %></td></tr>
        <% Next %>
    </table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">新建自定义页面</th></tr>
        <tr><td width="15%" height="30" align="right">文件名：</td><td>diyaspx_<asp:TextBox ID="aspx_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox>.aspx <asp:Button ID="diy_aspx_ok" runat="server" Text="新建页面" /> <asp:Label ID="diy_aspx_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
