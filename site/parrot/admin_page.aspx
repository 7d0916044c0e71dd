<%@ Page Language="vb" AutoEventWireup="false" Inherits="qiye_admin_admin_page" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>文件管理</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>文件管理：<a href="admin_page.aspx?file=file_document">file_document</a> | <a href="admin_page.aspx?file=file_userimages">file_userimages</a> | <a href="admin_page.aspx?file=file_newsimages">file_newsimages</a> | <a href="admin_page.aspx?file=file_shopimages">file_shopimages</a> | <a href="admin_page.aspx?file=file_editorfile">file_editorfile</a></td></tr></table>
    <table class="admintable" width="100%">
        <tr><td height="30">当前目录：<%= false_sing %>　上传图片：<asp:FileUpload ID="add_page_page" runat="server" />
            <asp:RadioButtonList ID="page_name" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="True" Selected="True">自动命名</asp:ListItem><asp:ListItem Value="False">保留原名</asp:ListItem></asp:RadioButtonList>
            <asp:Button ID="add_page_ok" runat="server" Text="上传" /> <asp:Label ID="add_page_ts" runat="server" CssClass="hongse12"></asp:Label> <span class="huise12">jpg、gif、png，不大于1MB</span></td></tr>
    </table>
    <table class="admintable" width="100%">
        <tr><th width="6%" height="25">选择</th><th width="12%">预览</th><th>文件名</th></tr>
        <asp:Repeater ID="data_page" runat="server"><ItemTemplate>
        <tr><td align="center"><input type="checkbox" name="pagespl_int_id" value="<%# Eval("imagename") %>" /></td>
            <td align="center"><a href="../<%# false_sing %>/<%# Eval("imagename") %>" target="_blank"><img src="../<%# false_sing %>/<%# Eval("imagename") %>" width="60" height="45" alt="" /></a></td><td><%# Eval("imagename") %></td></tr>
        </ItemTemplate></asp:Repeater>
        <tr><td colspan="3" height="30"><input type="checkbox" onclick="sel(this,'pagespl_int_id')" />全选 <asp:Button ID="page_quantity_delete" runat="server" Text="删除所选文件" /> <asp:Button ID="Button1" runat="server" Text="刷新" /></td></tr>
    </table>
    <asp:Label ID="web_page" runat="server"></asp:Label>
    </form>
</body>
</html>
