<%@ Page Language="vb" AutoEventWireup="false" Inherits="parrot_admin_uploadcms" EnableSessionState="True" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>鹦鹉内容管理系统</title>
    <link href="css/admin.css" rel="stylesheet" type="text/css" />
    <link href="css/layout.css" rel="stylesheet" type="text/css" />
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <link href="css/base.css" rel="stylesheet" type="text/css" />
    <link href="css/yj.css" rel="stylesheet" type="text/css" />
    
</head>
<body bgcolor="#FFFFFF">
    <form id="form1" runat="server">
    <table class="admintitle">
        <tr>
            <td>
                   
                <a href="uploadcms.aspx"  title='刷新' >
                            <asp:Image ImageUrl="images/gongxuzhoa.gif" style="cursor:pointer"  runat="server" />
                        </a>
                    系统更新
            </td>
          
        </tr>
    </table>
    <div>
        <table class="admintable" width="100%">
            <tr>
                <th height="25">
                    提示信息：
                </th>
            </tr>
            <tr>
                <td colspan="2">
                    <asp:TextBox ID="TextBox1" runat="server" Columns="70" Rows="10" TextMode="MultiLine"
                        Width="98%"></asp:TextBox>
                </td>
            </tr> <tr>
                <td colspan="2">
                    <asp:Button ID="Button3" runat="server" Text="1、获取更新文档" />
                    <asp:Button ID="Button4" runat="server" Enabled="False" Text="2、更新系统" />&nbsp;
                </td>
            </tr>
        </table>
    </div>
    </form>
    <div  class="hr_30">
</div>
<div id="footer">
		<p class="min_footer">鹦鹉论坛 提供技术支持  <a href="http://support.example/" target="_blank">http://support.example</a></p>
</div>
</body>
</html>
