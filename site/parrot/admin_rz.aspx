<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_rz" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>日志管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>日志管理</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="8%" height="25">编号</th><th width="10%">会员</th><th width="10%">积分变动</th><th>说明</th><th width="20%">时间</th></tr>
        <asp:Repeater ID="rz_data" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><%# Eval("s_id") %></td><td align="center"><a href="admin_user_text.aspx?id=<%# Eval("s_uid") %>"><%# Eval("s_uid") %></a></td><td align="center"><%# Eval("s_control_scoring") %></td><td><%# Eval("s_explain") %></td><td align="center"><%# Eval("s_time") %></td></tr>
        </ItemTemplate></asp:Repeater>
    </table>
    <asp:Label ID="web_page" runat="server"></asp:Label>
    </form>
</body>
</html>
