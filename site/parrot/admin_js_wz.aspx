<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_js_wz" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>资讯调用</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>资讯调用代码</td></tr></table>
    <table class="admintable" width="100%">
        <tr><td width="15%" height="30" align="right">资讯：</td><td><asp:DropDownList ID="wz_js_lei" runat="server"></asp:DropDownList> 调用编号：<input name="wz_jsnumber" type="text" class="lvsetext150x22" value="" /></td></tr>
        <tr><td height="30" align="right">宽 × 高：</td><td><input name="wz_width" type="text" class="lvsetext50x22" value="300" /> × <input name="wz_height" type="text" class="lvsetext50x22" value="200" /> 像素</td></tr>
        <tr><td height="30" align="right">文字：</td><td>颜色 <input name="wz_color" id="wz_color" type="text" class="lvsetext150x22 color" value="#333333" /> 大小 <input name="wz_size" type="text" class="lvsetext50x22" value="12" /> 行高 <input name="wz_lineheight" type="text" class="lvsetext50x22" value="22" /></td></tr>
        <tr><td height="30" align="right">显示：</td><td><input name="wz_weight" type="checkbox" value="True" />加粗 <input name="wz_html" type="checkbox" value="True" />保留HTML <input name="wz_img" type="checkbox" value="True" />保留图片</td></tr>
        <tr><td></td><td height="30"><asp:Button ID="Button1" runat="server" Text="生成调用代码" /></td></tr>
        <tr><td align="right">JS调用代码：</td><td><asp:TextBox ID="TextBox4" runat="server" TextMode="MultiLine" Rows="3" Width="95%"></asp:TextBox></td></tr>
        <tr><td align="right">模板标签：</td><td><asp:TextBox ID="TextBox5" runat="server" TextMode="MultiLine" Rows="3" Width="95%"></asp:TextBox></td></tr>
    </table>
    </form>
</body>
</html>
