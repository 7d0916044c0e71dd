<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_js_web_flash" ContentType="text/javascript" %>(function () {
var p = <%=pics%>, l = <%=links%>, t = <%=titles%>, i = 0, id = "flash" + Math.floor(Math.random() * 1e6);
document.write('<div style="position:relative;overflow:hidden;width:<%=w%>px;height:<%=h%>px"><a id="' + id + 'a" target="_blank"><img id="' + id + 'i" width="<%=w%>" height="<%=h%>" border="0" /></a><div id="' + id + 't" style="position:absolute;left:0;bottom:0;width:100%;background:rgba(0,0,0,.5);color:#fff;font-size:12px;line-height:22px;text-indent:8px"></div></div>');
function show() { if (!p.length) return; document.getElementById(id + "i").src = p[i]; document.getElementById(id + "a").href = l[i] || "#"; document.getElementById(id + "t").innerHTML = t[i] || ""; i = (i + 1) % p.length; }
show(); if (p.length > 1) setInterval(show, 4000);
})();
