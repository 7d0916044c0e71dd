' Renders the admin frame's top bar on each load. After the ubb check, admin=out in the query
' clears both admin session keys and reloads the whole frameset. A greeting is then written into
' Label1 with links to the site, the admin home and logout. The greeting's notice is either a
' days-remaining count worked out from the stored pz_cdk key or, when the XML flag reads True, a
' fixed free-version text.
Partial Public Class parrot_tou
    Inherits System.Web.UI.Page
    Public time_string As String
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' The logout link below points back to this page with admin=out, so clicking it ends up
        ' here.
        If ubb.query_string("admin") = "out" Then
            Session.Remove("admin_admin")
            Session.Remove("admin_parrot")
            Response.Write("<script LANGUAGE=javascript> window.top.location.reload(); </script>")
        End If
        If ubb.xml_tables("red_parrot.xml", "system_empower") <> "True" Then 'True为安装版 False为演示版 防止偷改XML 一改回来
            Dim DT As New DataTable
            ' Only row 0 is read, so an empty wn_pz table throws.
            DT = ubb.tables("select pz_cdk from wn_pz")
            Dim result As String = CStr(DT.Rows(0).Item("pz_cdk"))
            Dim host_fw As String = result.Substring(18, 4)
            Dim host_times As String = result.ToString.Remove(18, 4)
            ' After removing those four characters, the two-character slices at 8, 16, 24 and 32
            ' are joined with dashes after "20" and passed to CDate.
            host_times = "20" & host_times.Substring(8, 2) & "-" & host_times.Substring(16, 2) & "-" & host_times.Substring(24, 2) & "-" & host_times.Substring(32, 2)
            ' Days left is the four-digit count minus the days elapsed minus one, so 0365 with 100
            ' days elapsed gives 264.
            time_string = "距离到期时间还有：" & CInt(host_fw) - CInt(Date.Now.Date.Subtract(CDate(host_times)).Days.ToString) - 1 & "天"
            If CInt(host_fw) - CInt(Date.Now.Date.Subtract(CDate(host_times)).Days.ToString) - 1 < 8 Then
                time_string = time_string & "，为保证网站正常稳定运行请及时续费！"
            End If
        Else
            time_string = "您当前使用得是免费无限制版，升级商业版获得更好的支持与服务！"
        End If
        Label1.Text = "<div class=""admin_top_div"">"
        Label1.Text = Label1.Text & "<ul>你好，管理员！欢迎使用本系统，" & time_string & "</ul>"
        Label1.Text = Label1.Text & "<dl>"
        If ubb.xml_tables("red_parrot.xml", "system_empower") = "True" Then
            Label1.Text = Label1.Text & "<li><a href=""http://www.quadelio.net"" target=""_blank""><img src=""image/quadelio.gif"" border=""0"" /></a></li>"
        End If
        Label1.Text = Label1.Text & "<li><a href=""../index.aspx"" target=""_blank""><img src=""image/goindex.gif"" border=""0""></a></li>"
        Label1.Text = Label1.Text & "<li><a href=""admin_index.aspx"" target=""mainFrame""><img src=""image/goadminindex.gif"" border=""0""></a></li>"
        Label1.Text = Label1.Text & "<li><a href=""?admin=out""><img src=""image/out.gif"" border=""0""></a></li>"
        Label1.Text = Label1.Text & "</dl>"
        Label1.Text = Label1.Text & "</div>"
    End Sub
End Class
