<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_StyleControl" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>模板编辑</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td><a href="admin_StyleControl_table.aspx">模板管理</a> &gt; 编辑模板：<asp:Label ID="control_bt" runat="server"></asp:Label></td></tr></table>
    <asp:ScriptManager ID="Scriptmanager1" runat="server"></asp:ScriptManager>
    <script type="text/javascript">
        function ins(t) { var c = document.getElementById('control_html'); c.focus(); if (document.selection) document.selection.createRange().text = t; else { var p = c.selectionStart; c.value = c.value.substring(0, p) + t + c.value.substring(c.selectionEnd); c.selectionStart = c.selectionEnd = p + t.length; } ln(); }
        function ln() { var c = document.getElementById('control_html'), l = document.getElementById('txt_ln'), n = c.value.split('\n').length, s = ''; for (var i = 1; i <= n; i++) s += i + '\n'; l.value = s; l.scrollTop = c.scrollTop; }
    </script>
    <table class="admintable" width="100%">
        <tr><td height="25">系统标签：<% For Each t As String In "FormServer,/FormServer,Title,Slogan,Keywords,Description,LogoUrl,Search_sing,BodyCss,ButtonCss,StringCss,TextBoxCss,Background,LazyLoad,Navigation,Search,UserLogin,check,ShopRandom,shoptrolley,QQ".Split(","c) %><a href="javascript:ins('[!--<%= t %>--]');">[!--<%= t %>--]</a> <% Next %></td></tr>
        <tr><td height="25">代码片段：<% For Each f As String In diyascx_array : If System.IO.Path.GetFileName(f).StartsWith(".") Then Continue For %><a href="javascript:ins('[!--|<%= System.IO.Path.GetFileNameWithoutExtension(f) %>|--]');"><%= System.IO.Path.GetFileName(f) %></a> <% Next %>
            CSS：<% For Each f As String In diycss_array : If System.IO.Path.GetFileName(f).StartsWith(".") Then Continue For %><a href="javascript:ins('[!-Css-|<%= System.IO.Path.GetFileNameWithoutExtension(f) %>|-Css-]');"><%= System.IO.Path.GetFileName(f) %></a> <% Next %>
            JS：<% For Each f As String In diyjs_array : If System.IO.Path.GetFileName(f).StartsWith(".") Then Continue For %><a href="javascript:ins('[!-Js-|<%= System.IO.Path.GetFileNameWithoutExtension(f) %>|-Js-]');"><%= System.IO.Path.GetFileName(f) %></a> <% Next %>
            自定义样式：<% For Each r As DataRow In diyclass_tb.Rows %><a href="javascript:ins('[!-EXECUTE-|web_js/web_diyclass.aspx?id=<%= r("class_id") %>|-EXECUTE-!]');"><%= r("class_name") %></a> <% Next %></td></tr>
    </table>
    <asp:UpdatePanel ID="UpdatePanel" runat="server"><ContentTemplate>
    <table class="admintable" width="100%">
        <tr><td height="30">页面声明：<asp:TextBox ID="server_code" runat="server" CssClass="lvsetext" Width="80%"></asp:TextBox></td></tr>
        <tr><td><asp:TextBox ID="txt_ln" runat="server" TextMode="MultiLine" Rows="32" Columns="4" ReadOnly="True" Wrap="False" style="overflow:hidden;text-align:right;color:#999"></asp:TextBox><asp:TextBox ID="control_html" runat="server" TextMode="MultiLine" Rows="32" Wrap="False" Width="92%" onscroll="ln()" onkeyup="ln()"></asp:TextBox></td></tr>
        <tr><td height="36"><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="images/gongxuzhoa.gif" AlternateText="保存并生成页面" ImageAlign="AbsMiddle" /> 保存并生成页面
            <asp:LinkButton ID="LinkButton1" runat="server" OnClientClick="location.href='admin_StyleControl_table.aspx';return false;">返回模板列表</asp:LinkButton></td></tr>
    </table>
    <script type="text/javascript">ln();</script>
    </ContentTemplate></asp:UpdatePanel>
    </form>
</body>
</html>
