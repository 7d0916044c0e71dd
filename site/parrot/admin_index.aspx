<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_index" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>管理首页</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <script src="js/admin.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
    <table class="admintitle"><tr><td>管理首页</td></tr></table>
    <table class="admintable" width="100%">
        <tr><th colspan="2" height="25">欢迎使用网站管理系统</th></tr>
        <tr><td width="20%" height="30" align="right">网站设置：</td><td><a href="admin_peizhi_jb.aspx">网站基本配置</a> | <a href="admin_peizhi_vip.aspx">会员设置</a> | <a href="admin_peizhi_vip_jifen.aspx">会员积分设置</a> | <a href="admin_admin.aspx">后台密码管理</a> | <a href="uploadcms.aspx">系统更新</a> | <a href="admin_html.aspx">更新预编译库</a></td></tr>
        <tr><td height="30" align="right">风格模板：</td><td><a href="admin_peizhi_css.aspx">网站风格</a> | <a href="admin_StyleControl_table.aspx">模板管理</a> | <a href="admin_diyclass.aspx">自定义样式</a> | <a href="admin_diycss.aspx">自定义CSS</a> | <a href="admin_diyjs.aspx">自定义JS</a> | <a href="admin_diyascx.aspx">自定义代码片段</a> | <a href="admin_diyhtml.aspx">自定义HTML页面</a></td></tr>
        <tr><td height="30" align="right">调用代码：</td><td><a href="admin_js_news.aspx">文章调用</a> | <a href="admin_js_shop.aspx">商品调用</a> | <a href="admin_js_wz.aspx">资讯调用</a> | <a href="admin_js_flash.aspx">幻灯片调用</a></td></tr>
        <tr><td height="30" align="right">会员：</td><td><a href="admin_user.aspx">会员列表管理</a> | <a href="admin_user_lei.aspx">会员分类管理</a> | <a href="admin_userredb_wascontrol.aspx">红币消费记录</a> | <a href="admin_rz.aspx">日志管理</a></td></tr>
    </table>
    </form>
</body>
</html>
