<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_parrot_admin_user" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>会员列表管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>会员列表管理</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td height="30"><asp:DropDownList ID="select_user_lei" runat="server" AutoPostBack="True"></asp:DropDownList>
            <asp:DropDownList ID="select_user_item" runat="server"><asp:ListItem Value="user_uid">用户名</asp:ListItem><asp:ListItem Value="user_name">姓名</asp:ListItem><asp:ListItem Value="user_mial">邮箱</asp:ListItem><asp:ListItem Value="user_QQ">QQ</asp:ListItem><asp:ListItem Value="user_dh">电话</asp:ListItem></asp:DropDownList>
            <asp:TextBox ID="select_user_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="select_user_button" runat="server" Text="搜索会员" />
            排序：<a href="admin_user.aspx?orderby=user_id">注册</a> | <a href="admin_user.aspx?orderby=user_jifen">积分</a> | <a href="admin_user.aspx?orderby=user_redB">红币</a> | <a href="admin_user.aspx?orderby=user_login_time">登录</a>
            | <a href="admin_user.aspx?spread_delete=True" onclick="return confirm('确认清空所有推广记录吗？');">清空推广记录</a></td></tr>
    </table>
    <table class="admintable" width="100%">
        <tr><th width="5%" height="25">选择</th><th>用户名</th><th>姓名</th><th width="6%">性别</th><th width="8%">类别</th><th width="8%">积分</th><th width="8%">红币</th><th width="6%">推广</th><th width="6%">物品</th><th width="14%">最后登录</th><th width="16%">操作</th></tr>
        <asp:Repeater ID="data_user" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><input type="checkbox" name="userspl_int_id" value="<%# Eval("user_id") %>" /></td>
            <td><a href="admin_user_text.aspx?id=<%# Eval("user_id") %>"><%# Server.HtmlEncode(Eval("user_uid") & "") %></a></td><td><%# Server.HtmlEncode(Eval("user_name") & "") %></td><td align="center"><%# Eval("user_sec") %></td>
            <td align="center"><img src="user_leiimg/<%# Eval("user_lei") %>.gif" alt="<%# Eval("user_lei") %>" /></td><td align="center"><%# Eval("user_jifen") %></td>
            <td align="center"><a href="admin_userredb_wascontrol.aspx?user_id=<%# Eval("user_id") %>"><%# Eval("user_redB") %></a></td>
            <td align="center"><asp:Label ID="user_spread_int" runat="server"></asp:Label></td>
            <td align="center"><a href="admin_user_goods.aspx?user_id=<%# Eval("user_id") %>"><asp:Label ID="user_goods_int" runat="server">-</asp:Label></a></td>
            <td align="center"><%# Eval("user_login_time") %></td>
            <td align="center"><a href="admin_user_text.aspx?id=<%# Eval("user_id") %>">编辑</a> | <a href="admin_user_grade.aspx?id=<%# Eval("user_id") %>">投稿权限</a>
                <a href="admin_user_notepad.aspx?user_id=<%# Eval("user_id") %>"><asp:Image ID="user_notepad_img" runat="server" AlternateText="备忘录" /></a></td></tr>
        </ItemTemplate></asp:Repeater>
        <tr><td colspan="11" height="30"><input type="checkbox" onclick="sel(this,'userspl_int_id')" />全选
            转为：<asp:DropDownList ID="user_quantity_lei" runat="server"></asp:DropDownList> <asp:Button ID="user_quantity_uplei" runat="server" Text="修改类别" />
            积分：<asp:DropDownList ID="user_up_jifen1" runat="server"><asp:ListItem Value="+">增加</asp:ListItem><asp:ListItem Value="-">减少</asp:ListItem><asp:ListItem Value="*">乘以</asp:ListItem><asp:ListItem Value="/">除以</asp:ListItem></asp:DropDownList>
            <asp:TextBox ID="user_up_jifen2" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 说明：<asp:TextBox ID="user_up_jfexplain" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:Button ID="user_upjifen_ok" runat="server" Text="修改积分" />
            <asp:Button ID="user_quantity_delete" runat="server" Text="删除所选会员" /></td></tr>
    </table>
    <asp:Label ID="web_page" runat="server"></asp:Label>
    </form>
</body>
</html>
