<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_diyhtml" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>自定义HTML页面</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>自定义HTML页面</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="5%" height="25">选择</th><th>文件名</th><th width="30%">链接地址</th><th width="20%">修改时间</th><th width="10%">操作</th></tr>
        <asp:Repeater ID="diyhtml_data" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><input type="checkbox" name="checkbox_diyhtml" value="<%# Eval("htmlename") %>" /></td><td><a href="../html/<%# Eval("htmlename") %>" target="_blank"><%# Eval("htmlename") %></a></td>
            <td><input type="text" class="lvsetext" style="width:95%" readonly="readonly" value="html/<%# Eval("htmlename") %>" /></td><td align="center"><%# Eval("htmltime") %></td>
            <td align="center"><a href="admin_diyhtml.aspx?update=True&amp;url=<%# Server.UrlEncode(Eval("htmlename")) %>">修改</a></td></tr>
        </ItemTemplate></asp:Repeater>
        <tr><td colspan="5" height="30"><asp:CheckBox ID="CheckBox1" runat="server" Text="全选" onclick="sel(this,'checkbox_diyhtml')" /> <asp:Button ID="html_quantity_delete" runat="server" Text="删除所选" OnClientClick="return confirm('你确认要删除所选文件吗？');" />
            上传文件：<asp:FileUpload ID="FileUpload_url" runat="server" /> <asp:Button ID="fileupload_ok" runat="server" Text="上传" /></td></tr>
    </table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">添加/修改文件</th></tr>
        <tr><td width="15%" height="30" align="right">文件名：</td><td><asp:TextBox ID="html_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox>.html</td></tr>
        <tr><td align="right">代码：</td><td><asp:TextBox ID="html_code" runat="server" TextMode="MultiLine" Rows="16" Width="95%"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="diy_html_ok" runat="server" Text="保存文件" /> <asp:Button ID="update_html_ok" runat="server" Text="保存修改" Visible="False" /> <asp:Label ID="diy_html_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
