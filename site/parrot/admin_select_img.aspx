<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_select_img" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>选择图片</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>选择图片</td></tr></table>
    <script type="text/javascript">function pick(u) { var f = window.opener && window.opener.document.getElementById('<%= ubb.query_string("input") %>'); if (f) f.value = u; window.close(); }</script>
    <div>
        <asp:Repeater ID="data_page" runat="server"><ItemTemplate>
        <a href="javascript:pick('<%# Eval("imagename") %>');" title="<%# Eval("imagename") %>"><img src="<%# Eval("imagename") %>" width="100" height="75" style="margin:4px;border:1px solid #ccc" alt="" /></a>
        </ItemTemplate></asp:Repeater>
    </div>
    </form>
</body>
</html>
