<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_js_flash" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>幻灯片调用</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>幻灯片调用代码</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="15%" height="30" align="right">幻灯类型：</td><td><asp:DropDownList ID="flash_class" runat="server" AutoPostBack="True"><asp:ListItem Value="class-1">图片幻灯</asp:ListItem><asp:ListItem Value="class-2">推荐文章幻灯</asp:ListItem></asp:DropDownList></td></tr>
        <tr><td height="30" align="right">宽 × 高：</td><td><input name="flash_width" type="text" class="lvsetext50x22" value="300" /> × <input name="flash_height" type="text" class="lvsetext50x22" value="220" /> 像素</td></tr>
        <% If flash_class.Text = "class-1" Then
               For i As Integer = 1 To 9 %>
        <tr><td height="28" align="right">图片<%= i %>：</td><td><input name="flash_img<%= i %>" id="flash_img<%= i %>" type="text" class="lvsetext440x22 img" /> 链接：<input name="flash_url<%= i %>" type="text" class="lvsetext150x22" /></td></tr>
        <%     Next
           Else %>
        <tr><td height="30" align="right">文章分类：</td><td><asp:DropDownList ID="flash_news_lei" runat="server"></asp:DropDownList> 调用编号：<input name="jsno" type="text" class="lvsetext150x22" value="" /></td></tr>
        <% End If %>
        <tr><td></td><td height="30"><asp:Button ID="Button1" runat="server" Text="生成调用代码" /></td></tr>
        <tr><td align="right">JS调用代码：</td><td><asp:TextBox ID="TextBox4" runat="server" TextMode="MultiLine" Rows="3" Width="95%"></asp:TextBox></td></tr>
    </table>
    </form>
</body>
</html>
