<%@ Page Language="vb" AutoEventWireup="false" Inherits="user_user_images" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head><meta http-equiv="Content-Type" content="text/html; charset=utf-8" /><title>图片空间</title><link href="../web_css/body.css" rel="stylesheet" type="text/css" /></head>
<body><form id="form1" runat="server">
<div style="padding:4px 8px;line-height:26px;border-bottom:1px solid #ccc"><a href="index.aspx">会员中心</a> - <b>图片空间</b></div>
<div style="margin:8px">上传图片：<asp:FileUpload ID="add_page_page" runat="server" /> <asp:Button ID="add_page_ok" runat="server" Text="上传" /> JPG或GIF，不大于1MB <asp:Label ID="add_page_ts" runat="server" ForeColor="Red" /></div>
<div style="margin:8px">
<asp:Repeater ID="data_page" runat="server"><ItemTemplate>
<div style="float:left;width:120px;margin:4px;text-align:center"><a href="<%# Eval("imagename") %>" target="_blank"><img src="<%# Eval("imagename") %>" alt="" style="width:110px;height:80px" /></a><br /><input type="checkbox" name="image_int_id" value="<%# Eval("imagename") %>" /> 选择</div>
</ItemTemplate></asp:Repeater>
<div style="clear:both"></div></div>
<div style="margin:8px"><asp:Button ID="image_quantity_delete" runat="server" Text="删除选中" /></div>
<asp:Label ID="web_page" runat="server" />
</form></body>
</html>
