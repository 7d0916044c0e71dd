<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_news_gather_update" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>修改采集规则</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>修改采集规则</td></tr></table>
<table class="admintable" width="100%">
<tr><td width="140">规则名称：</td><td><asp:TextBox ID="up_gather_name" runat="server" CssClass="lvsetext150x22"></asp:TextBox> *</td></tr>
<tr><td>文章分类：</td><td><asp:DropDownList ID="up_gather_category" runat="server"></asp:DropDownList> *</td></tr>
<tr><td>文章作者：</td><td><asp:TextBox ID="up_gather_writer" runat="server" CssClass="lvsetext150x22" Text="admin"></asp:TextBox> * 初始点击：<asp:TextBox ID="up_gather_count" runat="server" CssClass="lvsetext50x22" Text="0"></asp:TextBox> *</td></tr>
<tr><td>文章审核：</td><td><asp:DropDownList ID="up_gather_newsshenghe" runat="server"><asp:ListItem>已审</asp:ListItem><asp:ListItem>未审</asp:ListItem></asp:DropDownList> 允许评论：<asp:DropDownList ID="up_gather_newspl" runat="server"><asp:ListItem Value="True">是</asp:ListItem><asp:ListItem Value="False">否</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>文章目录地址：</td><td><asp:TextBox ID="up_gather_listurl" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 编码：<asp:DropDownList ID="up_gather_utf" runat="server"><asp:ListItem>utf-8</asp:ListItem><asp:ListItem>gb2312</asp:ListItem><asp:ListItem>gbk</asp:ListItem><asp:ListItem>big5</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>目录起点/终点标识：</td><td><asp:TextBox ID="up_gather_liststart" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:TextBox ID="up_gather_listend" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>文章正文域名：</td><td><asp:TextBox ID="up_gather_textcom" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>文章正文路径：</td><td><asp:TextBox ID="up_gather_texturl" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 正则，如 /news/\d+\.html</td></tr>
<tr><td>标题起点/终点标识：</td><td><asp:TextBox ID="up_gather_titlestart" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:TextBox ID="up_gather_titleend" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>正文起点/终点标识：</td><td><asp:TextBox ID="up_gather_textstart" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:TextBox ID="up_gather_textend" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>查找正文字符：</td><td><asp:TextBox ID="up_gather_replacestring" runat="server" CssClass="lvsetext440x22"></asp:TextBox> 多个用 | 分隔</td></tr>
<tr><td>替换自定字符：</td><td><asp:TextBox ID="up_gather_replacesdiytring" runat="server" CssClass="lvsetext440x22"></asp:TextBox></td></tr>
<tr><td>正文前/后追加：</td><td><asp:TextBox ID="up_gather_addstringfortop" runat="server" CssClass="lvsetext150x22"></asp:TextBox> <asp:TextBox ID="up_gather_addstringforfoot" runat="server" CssClass="lvsetext150x22"></asp:TextBox></td></tr>
<tr><td>过滤HTML：</td><td><asp:CheckBoxList ID="up_gather_replacehtml" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
<asp:ListItem Value="\x3C/?a\b[^\x3E]*\x3E">链接</asp:ListItem><asp:ListItem Value="\x3Cimg\b[^\x3E]*\x3E">图片</asp:ListItem><asp:ListItem Value="\x3Cscript[\s\S]*?\x3C/script\x3E">脚本</asp:ListItem><asp:ListItem Value="\x3Cstyle[\s\S]*?\x3C/style\x3E">样式</asp:ListItem><asp:ListItem Value="\x3Ciframe[\s\S]*?\x3C/iframe\x3E">框架</asp:ListItem><asp:ListItem Value="\x3C/?t[abdhr][^\x3E]*\x3E">表格</asp:ListItem><asp:ListItem Value="\x3C/?font\b[^\x3E]*\x3E">字体</asp:ListItem><asp:ListItem Value="\x3C/?span\b[^\x3E]*\x3E">SPAN</asp:ListItem><asp:ListItem Value="\x3C/?div\b[^\x3E]*\x3E">DIV</asp:ListItem>
</asp:CheckBoxList> <asp:CheckBox ID="up_gather_replacehtml_CheckBox" runat="server" Text="应用到所有规则" /></td></tr>
<tr><td>词库替换：</td><td><asp:RadioButtonList ID="up_gather_newscreate" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="False" Selected="True">不替换</asp:ListItem><asp:ListItem Value="Title">替换标题</asp:ListItem><asp:ListItem Value="Text">替换正文</asp:ListItem><asp:ListItem Value="Ever">标题和正文</asp:ListItem></asp:RadioButtonList> <asp:CheckBox ID="up_gather_newscreate_CheckBox" runat="server" Text="应用到所有规则" /> <a href="admin_news_gather_replace.aspx">编辑词库</a></td></tr>
<tr><td></td><td><asp:Button ID="up_gather_tobe" runat="server" Text="测试采集" /> <asp:Button ID="gather_ok" runat="server" Text="保存规则" Enabled="False" /> <a href="admin_news_gather_tables.aspx">返回采集规则</a></td></tr>
<tr><td>测试结果：</td><td><asp:Label ID="up_gather_ts" runat="server" ForeColor="Red"></asp:Label><br /><asp:TextBox ID="gather_text_text" runat="server" TextMode="MultiLine" Rows="10" Width="98%"></asp:TextBox></td></tr>
</table>
</form>
</body>
</html>
