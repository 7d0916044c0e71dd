<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_parrot_admin_user_text" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>编辑会员</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_user.aspx">会员列表</a> &gt; 编辑会员</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="20%" height="30" align="right">用户名：</td><td><asp:Label ID="user_uid" runat="server"></asp:Label></td></tr>
        <tr><td height="30" align="right">密码提示问题：</td><td><asp:TextBox ID="user_mimats" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">提示问题答案：</td><td><asp:TextBox ID="user_mimada" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">姓名：</td><td><asp:TextBox ID="user_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">性别：</td><td><asp:DropDownList ID="user_sec" runat="server"><asp:ListItem>男</asp:ListItem><asp:ListItem>女</asp:ListItem><asp:ListItem>保密</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">邮箱：</td><td><asp:TextBox ID="user_mial" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">QQ：</td><td><asp:TextBox ID="user_QQ" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">电话：</td><td><asp:TextBox ID="user_dh" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">邮编：</td><td><asp:TextBox ID="user_yz" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">地址：</td><td><asp:TextBox ID="user_dz" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">红币：</td><td><asp:TextBox ID="user_redB" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">积分：</td><td><asp:TextBox ID="user_jifen" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">会员类别：</td><td><asp:DropDownList ID="user_lei" runat="server"></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">评论管理员：</td><td><asp:RadioButtonList ID="user_pl_admin" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">是</asp:ListItem><asp:ListItem Value="False">否</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td height="30" align="right">推荐人：</td><td><asp:TextBox ID="user_recommend_uid" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">注册时间：</td><td><asp:Label ID="user_sj" runat="server"></asp:Label></td></tr>
        <tr><td height="30" align="right">最后登录：</td><td><asp:Label ID="user_login_time" runat="server"></asp:Label></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="up_user_ok" runat="server" Text="保存修改" /> <asp:Label ID="up_user_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
