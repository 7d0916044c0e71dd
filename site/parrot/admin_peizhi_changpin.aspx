<%@ Page Language="vb" AutoEventWireup="false" Inherits="b2b_parrot_admin_peizhi_changpin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<title>文章与商城设置</title>
<meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
<link href="css/admin.css" rel="stylesheet" type="text/css" />
</head>
<body>
<form id="form1" runat="server">
<table class="admintitle"><tr><td>文章与商城设置</td></tr></table>
<table class="admintable" width="100%">
<tr><th colspan="2">文章设置</th></tr>
<tr><td width="160">后台列表每页条数：</td><td><asp:TextBox ID="pz_bt" runat="server" CssClass="lvsetext50x22"></asp:TextBox> *</td></tr>
<tr><td>文章缩略图宽×高：</td><td><asp:TextBox ID="pz_newpx" runat="server" CssClass="lvsetext50x22"></asp:TextBox> × <asp:TextBox ID="pz_newheightpx" runat="server" CssClass="lvsetext50x22"></asp:TextBox> *</td></tr>
<tr><td>缩略图方式：</td><td><asp:DropDownList ID="pz_newfs" runat="server"><asp:ListItem Value="HW">指定宽高缩放</asp:ListItem><asp:ListItem Value="W">指定宽，高按比例</asp:ListItem><asp:ListItem Value="H">指定高，宽按比例</asp:ListItem><asp:ListItem Value="cutWH">整图缩略裁减</asp:ListItem><asp:ListItem Value="Cut">指定宽高裁减</asp:ListItem></asp:DropDownList></td></tr>
<tr><td>评论默认状态：</td><td><asp:RadioButtonList ID="pz_pl_sh" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem>已审</asp:ListItem><asp:ListItem>未审</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>修改文章更新时间：</td><td><asp:RadioButtonList ID="pz_upnewstime" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="admin_up">管理员修改时</asp:ListItem><asp:ListItem Value="user_up">会员修改时</asp:ListItem><asp:ListItem Value="every_up">都更新</asp:ListItem><asp:ListItem Value="False">不更新</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>文章列表样式：</td><td><asp:RadioButtonList ID="pz_news_tbclass" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="class-0">标题列表</asp:ListItem><asp:ListItem Value="class-1">标题+简介</asp:ListItem><asp:ListItem Value="class-2">图文列表</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>首页栏目样式：</td><td><asp:RadioButtonList ID="pz_news_tbclass2" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="1">标题列表</asp:ListItem><asp:ListItem Value="2">图文混排</asp:ListItem></asp:RadioButtonList></td></tr>
<tr><td>列表每页条数：</td><td>标题 <asp:TextBox ID="pz_news_page_class0" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 图文 <asp:TextBox ID="pz_news_page_class2" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 每行图片 <asp:TextBox ID="pz_news_page_class3" runat="server" CssClass="lvsetext50x22"></asp:TextBox></td></tr>
<tr><th colspan="2">商城设置</th></tr>
<tr><td>商品图片宽度：</td><td><asp:TextBox ID="pz_px" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 像素 * 图片大小上限：<asp:TextBox ID="pz_kb" runat="server" CssClass="lvsetext50x22"></asp:TextBox> KB *</td></tr>
<tr><td>消费积分比例：</td><td><asp:TextBox ID="pz_shop_jf" runat="server" CssClass="lvsetext50x22"></asp:TextBox> 默认运费：<asp:TextBox ID="pz_yf" runat="server" CssClass="lvsetext50x22"></asp:TextBox> *</td></tr>
<tr><td>支付方式：</td><td><asp:CheckBoxList ID="pz_payPlatform" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="noweb">货到付款</asp:ListItem><asp:ListItem Value="redb">红币支付</asp:ListItem><asp:ListItem Value="alipay">支付宝</asp:ListItem></asp:CheckBoxList></td></tr>
<tr><td>商品页显示项：</td><td><asp:CheckBoxList ID="pz_shopshowItem" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow"><asp:ListItem Value="cp_jg">商品价格</asp:ListItem><asp:ListItem Value="cp_yf">运输费用</asp:ListItem><asp:ListItem Value="cp_cs">商品成色</asp:ListItem><asp:ListItem Value="cp_sj">上架时间</asp:ListItem><asp:ListItem Value="cp_hh">商品货号</asp:ListItem></asp:CheckBoxList></td></tr>
<tr><td>购物承诺：</td><td><asp:TextBox ID="pz_cn" runat="server" TextMode="MultiLine" Rows="4" Width="98%"></asp:TextBox></td></tr>
<tr><td>付款说明：</td><td><asp:TextBox ID="pz_zhifu" runat="server" TextMode="MultiLine" Rows="4" Width="98%"></asp:TextBox></td></tr>
<tr><td></td><td><asp:Button ID="up_ok" runat="server" Text="保存设置" /> <asp:Label ID="pz_ts" runat="server" ForeColor="Red"></asp:Label></td></tr>
</table>
</form>
</body>
</html>
