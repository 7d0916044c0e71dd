<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_diyclass" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>自定义样式</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>自定义样式</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="5%" height="25">选择</th><th width="6%">编号</th><th>样式名称</th><th width="12%">内容</th><th width="6%">条数</th><th width="30%">调用代码</th><th width="12%">操作</th></tr>
        <asp:Repeater ID="diyclass_data" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><input type="checkbox" name="checkbox_diyclass" value="<%# Eval("class_id") %>" /></td><td align="center"><%# Eval("class_id") %></td><td><%# Eval("class_name") %></td><td align="center"><%# Eval("class_item") %></td><td align="center"><%# Eval("class_count") %></td>
            <td><input type="text" class="lvsetext" style="width:95%" readonly="readonly" value="[!-EXECUTE-|web_js/web_diyclass.aspx?id=<%# Eval("class_id") %>|-EXECUTE-!]" /></td>
            <td align="center"><a href="admin_diyclass.aspx?update=True&amp;id=<%# Eval("class_id") %>">修改</a> | <a href="admin_diyclass.aspx?codeout_id=<%# Eval("class_id") %>">导出</a></td></tr>
        </ItemTemplate></asp:Repeater>
        <tr><td colspan="7" height="30"><asp:CheckBox ID="CheckBox1" runat="server" Text="全选" onclick="sel(this,'checkbox_diyclass')" /> <asp:Button ID="new_quantity_delete" runat="server" Text="删除所选" OnClientClick="return confirm('你确认要删除所选样式吗？');" /></td></tr>
    </table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">添加/修改样式</th></tr>
        <tr><td width="15%" height="30" align="right">样式名称：</td><td><asp:TextBox ID="class_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox> 调用编号：<asp:TextBox ID="class_jsnumber" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">显示内容：</td><td><asp:DropDownList ID="class_item" runat="server" AutoPostBack="True"><asp:ListItem Value="-1">请选择显示内容</asp:ListItem><asp:ListItem Value="wn_new">文章</asp:ListItem><asp:ListItem Value="wn_cp">商品</asp:ListItem><asp:ListItem Value="wn_wz">资讯</asp:ListItem><asp:ListItem Value="wn_nav">导航</asp:ListItem><asp:ListItem Value="news_category">文章分类</asp:ListItem><asp:ListItem Value="shop_category">商品分类</asp:ListItem><asp:ListItem Value="wn_bbs_text">论坛主题</asp:ListItem></asp:DropDownList>
            <asp:DropDownList ID="class_category" runat="server" Visible="False"></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">显示条数：</td><td><asp:TextBox ID="class_count" runat="server" CssClass="lvsetext50x22" Text="10"></asp:TextBox> 时间格式：<asp:TextBox ID="class_timesing" runat="server" CssClass="lvsetext150x22" Text="yyyy-MM-dd"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">查询条件：</td><td><asp:TextBox ID="class_sqlsing" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
        <tr><td height="30" align="right">输出方式：</td><td><asp:RadioButtonList ID="class_config" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="For" Selected="True">循环输出</asp:ListItem><asp:ListItem Value="Only">单次输出</asp:ListItem></asp:RadioButtonList>
            过滤HTML：<asp:RadioButtonList ID="class_LoseHtml" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True">是</asp:ListItem><asp:ListItem Value="False" Selected="True">否</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td align="right">样式代码：</td><td><asp:TextBox ID="class_code" runat="server" TextMode="MultiLine" Rows="10" Width="95%"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="diy_class_ok" runat="server" Text="保存样式" /> <asp:Button ID="update_class_ok" runat="server" Text="修改样式" /> <asp:Button ID="code_come" runat="server" Text="导入代码" /> <span class="huise12">导入：把导出的代码粘贴到样式代码框后点导入代码</span></td></tr>
    </table>
    </form>
</body>
</html>
