// Helpers the content/shop admin pages' generated HTML calls: popup page, copy link, hover tip, image fit.
function ShowHtmlString(w, h, url, t) { window.open(url, '_blank', 'width=' + w + ',height=' + h + ',scrollbars=yes,resizable=yes'); }
function copyToClipBoard(s) { if (navigator.clipboard) navigator.clipboard.writeText(s); alert('已复制：' + s); }
function wsug(e, html) {
    var d = document.getElementById('wsug');
    if (!d) { d = document.createElement('div'); d.id = 'wsug'; d.style.cssText = 'position:absolute;background:#fff;border:1px solid #999;padding:4px'; document.body.appendChild(d); }
    if (!html) { d.style.display = 'none'; return; }
    d.innerHTML = html; d.style.left = (e.pageX + 12) + 'px'; d.style.top = (e.pageY + 12) + 'px'; d.style.display = 'block';
}
function resizeimg(i, w, h) { if (i.width > w) i.width = w; if (i.height > h) i.height = h; }
