<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_user_lei" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>会员分类管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>会员分类管理</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="8%" height="25">编号</th><th width="8%">图标</th><th>类别名称</th><th width="12%">价格折扣</th><th width="12%">积分等级</th><th width="12%">积分升级</th><th width="14%">操作</th></tr>
        <asp:Repeater ID="user_lei" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><%# Eval("user_lei_id") %></td><td align="center"><img src="user_leiimg/<%# Eval("user_lei_id") %>.gif" alt="" /></td><td><%# Eval("user_lei_name") %></td>
            <td align="center"><%# Eval("user_lei_jiage") %></td><td align="center"><%# Eval("user_lei_grade") %></td><td align="center"><%# Eval("user_lei_grade_True") %></td>
            <td align="center"><a href="admin_user_lei_update.aspx?user_lei_id=<%# Eval("user_lei_id") %>">修改</a> | <a href="admin_user_lei.aspx?delete_user_lei=delete&amp;delete_user_lei_id=<%# Eval("user_lei_id") %>" onclick="return confirm('删除后该类会员将转为默认分类，确认删除吗？');">删除</a></td></tr>
        </ItemTemplate></asp:Repeater>
    </table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">添加会员分类</th></tr>
        <tr><td width="20%" height="30" align="right">类别名称：</td><td><asp:TextBox ID="user_lei_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">价格折扣：</td><td><asp:TextBox ID="user_lei_jiage" runat="server" CssClass="lvsetext50x22" Text="1"></asp:TextBox> <span class="huise12">如 0.9 表示九折</span></td></tr>
        <tr><td height="30" align="right">积分等级：</td><td><asp:TextBox ID="user_lei_grade" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> <asp:CheckBox ID="user_lei_grade_true" runat="server" Text="积分达到后自动升级" /></td></tr>
        <tr><td height="30" align="right">标识图标：</td><td><asp:TextBox ID="user_lei_image" runat="server" CssClass="lvsetext440x22" Text="image/img-19.GIF"></asp:TextBox> <span class="huise12">相对本目录的图片路径</span></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="user_lei_ok" runat="server" Text="添加分类" /> <asp:Label ID="user_lei_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
