<%@ Page Language="vb" AutoEventWireup="false" Inherits="b2b_parrot_admin_nav" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>导航管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>导航管理</td></tr></table>
    <asp:ScriptManager ID="Scriptmanager1" runat="server"></asp:ScriptManager>
    <asp:UpdatePanel ID="admin_nav_UpdatePanel" runat="server"><ContentTemplate>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">添加导航</th></tr>
        <tr><td width="15%" height="30" align="right">导航类别：</td><td>
            <asp:DropDownList ID="n_lei" runat="server" AutoPostBack="True"><asp:ListItem>请选择导航类别</asp:ListItem><asp:ListItem>内部导航连接</asp:ListItem><asp:ListItem>外部导航连接</asp:ListItem></asp:DropDownList>
            <asp:DropDownList ID="n_navs" runat="server" AutoPostBack="True" Visible="False"><asp:ListItem>请选择导航分类</asp:ListItem></asp:DropDownList>
            <asp:DropDownList ID="n_leia" runat="server" AutoPostBack="True" Visible="False"></asp:DropDownList>
            <asp:DropDownList ID="n_leib" runat="server" Visible="False"></asp:DropDownList>
            <asp:Label ID="Label1" runat="server" Visible="False"></asp:Label><asp:TextBox ID="n_bt" runat="server" CssClass="lvsetext150x22" Visible="False"></asp:TextBox><asp:Label ID="Label2" runat="server" Visible="False"></asp:Label><asp:TextBox ID="n_url" runat="server" CssClass="lvsetext440x22" Visible="False"></asp:TextBox><asp:Label ID="Label3" runat="server" Visible="False"></asp:Label></td></tr>
        <tr><asp:Label ID="Label4" runat="server" Visible="False"></asp:Label><td height="30" align="right">隶属：</td><td><asp:DropDownList ID="n_fid" runat="server"></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">排序：</td><td><asp:TextBox ID="n_px" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">打开方式：</td><td><asp:DropDownList ID="n_open" runat="server"><asp:ListItem Value="_self">本窗口</asp:ListItem><asp:ListItem Value="_blank">新窗口</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">说明：</td><td><asp:TextBox ID="n_sm" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="add_new_lei_ok" runat="server" Text="添加导航" /> <asp:Label ID="add_nav_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </ContentTemplate></asp:UpdatePanel>
    <asp:UpdatePanel ID="admin_nav_UpdatePanels" runat="server"><ContentTemplate>
    <table class="admintable" width="100%">
        <tr><th height="25">导航名称</th><th width="30%">指向地址</th><th width="8%">排序</th><th width="24%">操作 <asp:LinkButton ID="admin_nav_shuaxin" runat="server">刷新列表</asp:LinkButton></th></tr>
        <% For Each r As DataRow In nav_tb.Rows %>
        <tr><td height="25"><a name="nameid<%= r("n_id") %>"></a><b><%= r("n_bt") %></b></td><td><%= r("n_url") %></td><td align="center"><%= r("n_px") %></td>
            <td align="center"><a href="admin_nav.aspx?up=True&amp;up_id=<%= r("n_id") %>">上移</a> | <a href="admin_nav.aspx?de=True&amp;de_id=<%= r("n_id") %>">下移</a> | <a href="admin_update_nav.aspx?navid=<%= r("n_id") %>">修改</a> | <a href="admin_nav.aspx?admin_url=nav_delete&amp;navid=<%= r("n_id") %>" onclick="return confirm('删除将同时删除其子导航，确认吗？');">删除</a></td></tr>
        <%     For Each s As DataRow In ubb.tables("select n_bt,n_id,n_px,n_url from wn_nav where n_fid=" & r("n_id") & " order by n_px asc").Rows %>
        <tr><td height="25">　┣ <a name="nameid<%= s("n_id") %>"></a><%= s("n_bt") %></td><td><%= s("n_url") %></td><td align="center"><%= s("n_px") %></td>
            <td align="center"><a href="admin_nav.aspx?up=True&amp;up_id=<%= s("n_id") %>">上移</a> | <a href="admin_nav.aspx?de=True&amp;de_id=<%= s("n_id") %>">下移</a> | <a href="admin_update_nav.aspx?navid=<%= s("n_id") %>">修改</a> | <a href="admin_nav.aspx?admin_url=nav_delete&amp;navid=<%= s("n_id") %>" onclick="return confirm('确认删除吗？');">删除</a></td></tr>
        <%     Next
           Next %>
    </table>
    </ContentTemplate></asp:UpdatePanel>
    </form>
</body>
</html>
