<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_js_web_diyclass" %><% If Request.QueryString("way") <> "aspx" Then Response.ContentType = "text/javascript" %><%=news_string%>
