<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_news_gather_replace" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>采集替换词库</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>采集替换词库</td></tr></table>
<table class="admintable" width="100%">
<tr><th>替换词库（格式：查找词,替换词|查找词,替换词）</th></tr>
<tr><td><asp:TextBox ID="pz_gatherreplace" runat="server" TextMode="MultiLine" Rows="15" Width="98%"></asp:TextBox></td></tr>
<tr><td><asp:Button ID="gather_replace_ok" runat="server" Text="保存词库" /> <asp:Label ID="gather_replace_ts" runat="server" ForeColor="Red"></asp:Label> <a href="admin_news_gather_tables.aspx">返回采集规则</a></td></tr>
</table>
</form>
</body>
</html>
