<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_diyascx" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>自定义代码片段</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>自定义代码片段</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th width="5%" height="25">选择</th><th>文件名</th><th width="30%">模板标签</th><th width="20%">修改时间</th><th width="10%">操作</th></tr>
        <asp:Repeater ID="diyascx_data" runat="server"><ItemTemplate>
        <tr><td align="center" height="25"><input type="checkbox" name="checkbox_diyascx" value="<%# Eval("ascxename") %>" /></td><td><a href="../user_aspx/<%# Eval("ascxename") %>" target="_blank"><%# Eval("ascxename") %></a></td>
            <td><input type="text" class="lvsetext" style="width:95%" readonly="readonly" value="[!--|<%# System.IO.Path.GetFileNameWithoutExtension(Eval("ascxename")) %>|--]" /></td><td align="center"><%# Eval("ascxtime") %></td>
            <td align="center"><a href="admin_diyascx.aspx?update=True&amp;url=<%# Server.UrlEncode(Eval("ascxename")) %>">修改</a></td></tr>
        </ItemTemplate></asp:Repeater>
        <tr><td colspan="5" height="30"><asp:CheckBox ID="CheckBox1" runat="server" Text="全选" onclick="sel(this,'checkbox_diyascx')" /> <asp:Button ID="ascx_quantity_delete" runat="server" Text="删除所选" OnClientClick="return confirm('你确认要删除所选文件吗？');" />
            上传文件：<asp:FileUpload ID="FileUpload_url" runat="server" /> <asp:Button ID="fileupload_ok" runat="server" Text="上传" /></td></tr>
    </table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">添加/修改文件</th></tr>
        <tr><td width="15%" height="30" align="right">文件名：</td><td><asp:TextBox ID="ascx_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox>.pj</td></tr>
        <tr><td align="right">代码：</td><td><asp:TextBox ID="ascx_code" runat="server" TextMode="MultiLine" Rows="16" Width="95%"></asp:TextBox></td></tr>
        <tr><td></td><td height="30"><asp:Button ID="diy_ascx_ok" runat="server" Text="保存文件" /> <asp:Button ID="update_ascx_ok" runat="server" Text="保存修改" Visible="False" /> <asp:Label ID="diy_ascx_ts" runat="server" CssClass="hongse12"></asp:Label></td></tr>
    </table>
    </form>
</body>
</html>
