<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_userredb_wascontrol" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>红币消费记录</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_user.aspx">会员列表</a> &gt; 红币消费记录</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="8%" height="25">编号</th><th width="10%">会员</th><th>说明</th><th width="20%">时间</th></tr>
        <asp:Repeater ID="Repeater_table" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><%# Eval("log_id") %></td><td align="center"><a href="admin_user_text.aspx?id=<%# Eval("log_user_id") %>"><%# Eval("log_user_id") %></a></td><td><%# Eval("log_explain") %></td><td align="center"><%# Eval("log_time") %></td></tr>
        </ItemTemplate></asp:Repeater>
    </table>
    </form>
</body>
</html>
