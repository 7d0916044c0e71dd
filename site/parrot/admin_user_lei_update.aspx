<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_user_lei_update" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>修改会员分类</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_user_lei.aspx">会员分类管理</a> &gt; 修改会员分类</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">类别名称：</td><td><asp:TextBox ID="up_user_lei_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">价格折扣：</td><td><asp:TextBox ID="up_user_lei_jiage" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">积分等级：</td><td><asp:TextBox ID="up_user_lei_grade" runat="server" CssClass="lvsetext50x22"></asp:TextBox> <asp:CheckBox ID="up_user_lei_grade_true" runat="server" Text="积分达到后自动升级" /></td></tr>
        <tr><td height="30" align="right">标识图标：</td><td><asp:TextBox ID="up_user_lei_image" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_user_lei_ok" runat="server" Text="保存修改" /> <asp:Label ID="up_user_lei_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
