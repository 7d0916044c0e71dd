<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_js_web_shop_table" %><% If ubb.query_string("way") = "aspx" Then %><%=class_jsstring & class_codestring%><% Else
Response.ContentType = "text/javascript" %><%=class_jsstring%>
document.write(<%=HttpUtility.JavaScriptStringEncode(class_codestring, True)%>);<% End If %>
