<%@ Page Language="vb" AutoEventWireup="false" Inherits="web_aspx_web_cp_pl_text" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>商品评论</title>
    <link href="../web_css/body.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/string.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/button.css" rel="stylesheet" type="text/css" />
    <link href="../web_css/textbox.css" rel="stylesheet" type="text/css" />
    <style type="text/css">
        .pl_box{border:1px solid #d3dbe6;padding:8px}
        .pl_item{border-bottom:1px dashed #ddd;padding:6px 0}
        .text_cccccc_f3f3f3{border:1px solid #ccc;background:#f3f3f3;padding:5px}
        .string_12_FF0000_bold{font-size:12px;color:#f00;font-weight:bold}
    </style>
</head>
<body>
    <form id="form1" runat="server">
    <div class="pl_box">
        <div class="string_14"><b>商品评论</b> <span class="string_12_999999">（共 <%=pl_count_text%> 条）</span></div>
        <asp:Repeater ID="cp_pl_text" runat="server">
            <ItemTemplate>
                <div class="pl_item">
                    <span class="string_12_999999">会员 <%# Eval("pl_user_name") %> 于 <%# Eval("pl_shijian") %> 发表评论：</span>
                    <div class="string_12"><%# Eval("pl_nr") %><%# Eval("pl_hf") %></div>
                </div>
            </ItemTemplate>
        </asp:Repeater>
        <div class="string_12">
            <% For i As Integer = 0 To pl_ye_count %><a href="web_cp_pl_text.aspx?cp_id=<%=Server.UrlEncode(ubb.query_string("cp_id"))%>&amp;pl_ye=<%=i%>">[<%=i + 1%>]</a> <% Next %>
        </div>
        <div style="margin-top:8px">
            <asp:TextBox ID="cp_pl_nr" runat="server" TextMode="MultiLine" Rows="5" Width="98%"></asp:TextBox><br />
            <asp:Button ID="cp_pl_ok" runat="server" Text="发表评论" />
            <span class="string_12_999999">只有注册会员才能评论，每件商品每人只能评论一次。</span>
        </div>
    </div>
    </form>
</body>
</html>
