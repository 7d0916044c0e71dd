<%@ Page Language="vb" AutoEventWireup="false" %>
<%-- Error page (missing page): where the code sends a visitor when a page fails. --%>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head>
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>页面出错</title>
    <link href="web_css/body.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <div style="width:500px;margin:80px auto;padding:20px;border:1px solid #ccc;text-align:center">
        <h3>抱歉，您访问的页面出错了</h3>
        <p>可能是链接有误或内容已被删除。</p>
        <p><a href="javascript:history.back();">返回上一页</a> | <a href="index.aspx">返回首页</a></p>
    </div>
</body>
</html>
