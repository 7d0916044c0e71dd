<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_js_news" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>文章调用</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>文章调用代码</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="15%" height="30" align="right">文章分类：</td><td><asp:DropDownList ID="news_js_lei" runat="server"></asp:DropDownList> 调用编号：<input name="jsno" type="text" class="lvsetext150x22" value="" /></td>
            <td width="15%" align="right">列表样式：</td><td><asp:DropDownList ID="news_class" runat="server" AutoPostBack="True"><asp:ListItem Value="class_1">文字列表</asp:ListItem><asp:ListItem Value="class_2">图片列表</asp:ListItem></asp:DropDownList> <asp:CheckBox ID="news_random" runat="server" Text="随机显示" /></td></tr>
        <tr><td height="30" align="right">宽 × 高：</td><td><input name="news_width" type="text" class="lvsetext50x22" value="300" /> × <input name="news_height" type="text" class="lvsetext50x22" value="200" /> 像素</td><td align="right">显示条数：</td><td><input name="news_top" type="text" class="lvsetext50x22" value="10" /></td></tr>
        <asp:Label ID="news_class_strings" runat="server"></asp:Label>
        <tr><td></td><td colspan="3" height="30"><asp:Button ID="Button1" runat="server" Text="生成调用代码" /></td></tr>
        <tr><td align="right">JS调用代码：</td><td colspan="3"><asp:TextBox ID="TextBox4" runat="server" TextMode="MultiLine" Rows="3" Width="95%"></asp:TextBox></td></tr>
        <tr><td align="right">模板标签：</td><td colspan="3"><asp:TextBox ID="TextBox5" runat="server" TextMode="MultiLine" Rows="3" Width="95%"></asp:TextBox></td></tr>
    </table>
    </form>
</body>
</html>
