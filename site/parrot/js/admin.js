// Admin page helpers the pages' markup and code call: colour prompt, image picker, select-all; inputs of class color/img get their picker.
function Getcolor(o, id) { var f = document.getElementById(id), c = prompt('颜色值（如 #FF0000）', f.value); if (c != null) f.value = c; }
function img_mappath(o, id) { window.open('admin_select_img.aspx?input=' + id, '', 'width=640,height=480,scrollbars=yes'); }
function sel(o, n) { var c = o.checked; if (c == null) c = o.getElementsByTagName('input')[0].checked; var a = document.getElementsByName(n); for (var i = 0; i < a.length; i++) a[i].checked = c; }
window.onload = function () {
    var a = document.getElementsByTagName('input');
    for (var i = a.length - 1; i >= 0; i--) {
        var f = a[i], c = ' ' + f.className + ' ';
        if (c.indexOf(' color ') >= 0) f.insertAdjacentHTML('afterend', ' <img src="image/Rect.gif" style="cursor:pointer" align="absmiddle" onclick="Getcolor(this,\'' + f.id + '\')" alt="" />');
        else if (c.indexOf(' img ') >= 0) f.insertAdjacentHTML('afterend', ' <a href="javascript:img_mappath(this,\'' + f.id + '\');">打开图象库</a>');
    }
};
