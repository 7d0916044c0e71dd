<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_user_grade" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>会员投稿权限</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_user.aspx">会员列表</a> &gt; 会员投稿权限</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th height="25">勾选该会员可以投稿的文章分类</th></tr>
        <tr><td><asp:CheckBoxList ID="user_grade" runat="server" RepeatColumns="4" RepeatDirection="Horizontal"></asp:CheckBoxList></td></tr>
        <tr><td height="30"><asp:Button ID="up_user_ok" runat="server" Text="保存权限" /></td></tr>
    </table>
    </form>
</body>
</html>
