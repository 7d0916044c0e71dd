<%@ Control Language="vb" %>
<%-- Search box (no part provides it): goes to the article, product or forum search page with the keyword. --%>
<div style="width:980px;margin:8px auto" class="string_12">站内搜索：<select id="sou_lei"><option value="news_tables.aspx?web_dh_sou_lei=news_tables&amp;sou=">文章</option><option value="shop_tables.aspx?web_dh_sou_lei=shop_tables&amp;sou=">商品</option><option value="BBS_Select.aspx?sou=">论坛</option></select>
<input type="text" id="sou_text" onkeydown="if(event.keyCode==13){document.getElementById('sou_go').click();return false;}" />
<input type="button" id="sou_go" value="搜索" onclick="var t=document.getElementById('sou_text').value;if(t!='')location.href=document.getElementById('sou_lei').value+encodeURIComponent(t);" /></div>
