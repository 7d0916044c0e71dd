<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_news_mood_select" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>读后心情</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
    <style type="text/css">
        .mood td{width:12%;text-align:center;font-size:12px}
        .bar{width:14px;margin:2px auto 0;background:#f90}
    </style>
</head>
<body>
    <form id="form1" runat="server">
    <div class="string_12"><b>看完这篇文章，您的心情如何？</b></div>
    <table class="mood" width="100%" border="0" cellspacing="0" cellpadding="2">
        <tr style="height:80px">
            <td valign="bottom"><%=select_int("感动", 0)%><div class="bar" style="height:<%=select_int("感动", 1)%>px"></div></td>
            <td valign="bottom"><%=select_int("同情", 0)%><div class="bar" style="height:<%=select_int("同情", 1)%>px"></div></td>
            <td valign="bottom"><%=select_int("无聊", 0)%><div class="bar" style="height:<%=select_int("无聊", 1)%>px"></div></td>
            <td valign="bottom"><%=select_int("愤怒", 0)%><div class="bar" style="height:<%=select_int("愤怒", 1)%>px"></div></td>
            <td valign="bottom"><%=select_int("搞笑", 0)%><div class="bar" style="height:<%=select_int("搞笑", 1)%>px"></div></td>
            <td valign="bottom"><%=select_int("难过", 0)%><div class="bar" style="height:<%=select_int("难过", 1)%>px"></div></td>
            <td valign="bottom"><%=select_int("高兴", 0)%><div class="bar" style="height:<%=select_int("高兴", 1)%>px"></div></td>
            <td valign="bottom"><%=select_int("路过", 0)%><div class="bar" style="height:<%=select_int("路过", 1)%>px"></div></td>
        </tr>
        <tr>
            <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="感动" CommandName="感动" OnCommand="ImageButton_Command" Enabled="False" /><br />感动</td>
            <td><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="同情" CommandName="同情" OnCommand="ImageButton_Command" Enabled="False" /><br />同情</td>
            <td><asp:ImageButton ID="ImageButton3" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="无聊" CommandName="无聊" OnCommand="ImageButton_Command" Enabled="False" /><br />无聊</td>
            <td><asp:ImageButton ID="ImageButton4" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="愤怒" CommandName="愤怒" OnCommand="ImageButton_Command" Enabled="False" /><br />愤怒</td>
            <td><asp:ImageButton ID="ImageButton5" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="搞笑" CommandName="搞笑" OnCommand="ImageButton_Command" Enabled="False" /><br />搞笑</td>
            <td><asp:ImageButton ID="ImageButton6" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="难过" CommandName="难过" OnCommand="ImageButton_Command" Enabled="False" /><br />难过</td>
            <td><asp:ImageButton ID="ImageButton7" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="高兴" CommandName="高兴" OnCommand="ImageButton_Command" Enabled="False" /><br />高兴</td>
            <td><asp:ImageButton ID="ImageButton8" runat="server" ImageUrl="web_aspx_inages/img-20.gif" AlternateText="路过" CommandName="路过" OnCommand="ImageButton_Command" Enabled="False" /><br />路过</td>
        </tr>
    </table>
    </form>
</body>
</html>
