<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_js_web_wz" %><% Dim box As String = "<div style=""" & wz_class_string & """>" & wz_text & "</div>"
If ubb.query_string("way") = "aspx" Then %><%=box%><% Else
Response.ContentType = "text/javascript" %>document.write(<%=HttpUtility.JavaScriptStringEncode(box, True)%>);<% End If %>
