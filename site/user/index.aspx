<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_index" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>会员中心</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:8px;line-height:26px">
<b>会员中心</b>　欢迎您，<%=Server.HtmlEncode(Server.UrlDecode(Session("user_name")))%>
<table cellpadding="4" style="margin:8px 0;border:1px solid #ccc;width:100%">
<tr><td>个人资料：<a href="user_up_name.aspx">修改资料</a> | <a href="user_up_password.aspx">修改密码</a> | <a href="../web_ascx/user_Account_Binding.aspx">QQ账户绑定</a></td></tr>
<tr><td>我的文章：<a href="user_news.aspx">文章管理</a> | <a href="user_add_news.aspx">发表文章</a> | <a href="user_adminnews.aspx">版主审核</a></td></tr>
<tr><td>我的订单：<a href="user_dindan.aspx">订单列表</a> | <a href="user_mygoods.aspx">我的物品</a> | <a href="user_redBchongzhi.aspx">红币充值</a></td></tr>
<tr><td>站内信件：<a href="user_email.aspx">收件箱</a> | <a href="user_email.aspx?box=out">发件箱</a> | <a href="user_add_email.aspx">写信</a></td></tr>
<tr><td>我的论坛：<a href="user_bbs_texttable.aspx">我的主题</a> | <a href="user_bbs_reply.aspx">我的回复</a></td></tr>
<tr><td>我的文件：<a href="user_images.aspx">图片空间</a></td></tr>
</table>
推广链接：<input type="text" readonly="readonly" style="width:400px" value="<%=user_Spread_url & user_id_string%>" />　已推广 <b><%=user_spread_ip_count%></b> 人次
</div>
</form></body>
</html>
