' Builds the admin area's left navigation panel as one HTML string in Label1, with most links
' opening in the "mainFrame" frame. Page_Load first calls ubb.cms_anquan and loads the wn_wz rows.
' It then handles a delete request and a logout request taken from the query string, and appends
' the sections in a fixed order. Optional sections depend on flags that ubb.xml_tables reads from
' red_parrot.xml and compares with the string "True". The custom section is built from files in
' ../user_system, and the backup link depends on a value in the webconfig XML.
Imports System.IO

Public Class parrot_zuo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Helper instance that every step goes through for query strings, SQL, config flags and file
    ''' reads.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Filled on each request before any delete runs; the redirect after a delete ends the
    ''' response, so this pre-delete copy is never rendered.
    ''' </summary>
    Private wz_zuo_tb As New Data.DataTable
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Sorting by category first, then by wz_orderby, keeps each category's entries together in
        ' the list below.
        wz_zuo_tb = ubb.tables("select * from wn_wz order by wz_category asc,wz_orderby asc")
        If ubb.query_string("delete") = "wz" Then
            Dim delete_id As Integer
            ' Only a value that parses as Integer is put into the SQL, so delete_id=12 runs
            ' "delete from wn_wz where wz_id=12". A non-numeric value skips the delete, but the
            ' redirect below still happens.
            If Integer.TryParse(ubb.query_string("delete_id"), delete_id) Then
                ubb.sql_execute("delete from wn_wz where wz_id=" & delete_id)
            End If
            ' Redirecting to the bare page drops delete=wz from the URL, so refreshing does not
            ' repeat the delete. The admin_url parameters carried by the delete link are dropped
            ' too.
            Response.Redirect("zuo.aspx")
        End If
        ' Logout removes both session keys and writes a script that reloads the top window. There
        ' is no redirect, so the rest of the panel is still built and sent.
        If ubb.query_string("admin") = "out" Then
            Session.Remove("admin_admin")
            Session.Remove("admin_parrot")
            Response.Write("<script LANGUAGE=javascript> window.top.location.reload(); </script>")
        End If
        ' Plain assignment here resets Label1. Every later line appends with += or &=, so the
        ' sections appear in source order as raw markup.
        Label1.Text = "<div class=""admin_left_nav"">"
        Label1.Text += "<ol>"
        Label1.Text += "<li>基本参数</li>"
        Label1.Text += "</ol>"
        Label1.Text += "<ul>"
        Label1.Text += "<li><a href=""admin_peizhi_jb.aspx"" target=""mainFrame"" >网站基本配置</a></li>"
        ' Each flag check is a string comparison with "True"; any other value, including an empty
        ' one, hides the link.
        If ubb.xml_tables("red_parrot.xml", "parrot_nav") = "True" Then
            Label1.Text += "<li><a href=""admin_nav.aspx"" target=""mainFrame"" >导航管理</a></li>"
        End If
        Label1.Text += "</ul>"
        Label1.Text += "</div>"

        Label1.Text += "<div class=""admin_left_nav"">"
        Label1.Text += "<ol>"
        Label1.Text += "<li>资讯管理</li>"
        Label1.Text += "</ol>"
        Label1.Text += "<ul>"
        Label1.Text += "<table width=""100%"" border=""0"" cellspacing=""2"" cellpadding=""0"">"
        ' One table row per wn_wz record, with the title linking to admin_wengzhang.aspx by wz_id.
        ' With no records, only the empty table tags are written.
        For h = 0 To wz_zuo_tb.Rows.Count - 1
            Label1.Text += "<tr>"
            Label1.Text &= "<td height=""20"" class=""wuse12""><a href=""admin_wengzhang.aspx?update_id=" & wz_zuo_tb.Rows(h).Item("wz_id") & """ target=""mainFrame"" >" & wz_zuo_tb.Rows(h).Item("wz_bt") & "</a></td>"
            ' The same parrot_add_wz flag gates both the per-row delete icon and the add link
            ' after the loop. The delete link points back to this page; for wz_id 7 it ends with
            ' "&delete=wz&delete_id=7", which the branch at the top handles, and the confirm
            ' dialog can cancel it.
            If ubb.xml_tables("red_parrot.xml", "parrot_add_wz") = "True" Then
                Label1.Text &= "<td width=""5%"" class=""wuse12""> <a href=""?admin_url=" & Server.UrlEncode(ubb.query_string("admin_url")) & "&admin_url_2=" & Server.UrlEncode(ubb.query_string("admin_url_2")) & "&delete=wz&delete_id=" & wz_zuo_tb.Rows(h).Item("wz_id") & """ onclick=""javascrip:return confirm('你确认要删除此信息吗？');""><img src=""image/delete.gif"" width=""10"" height=""11"" border=""0""/></a></td>"
            End If
            Label1.Text += "</tr>"
        Next
        If ubb.xml_tables("red_parrot.xml", "parrot_add_wz") = "True" Then
            Label1.Text += "<tr>"
            Label1.Text += "<td align=""right"" class=""wuse12""><a href=""admin_add_wengzhang.aspx"" target=""mainFrame"">新增资讯</a>&nbsp;&nbsp;</td>"
            Label1.Text += "</tr>"
        End If
        Label1.Text += "</table>"
        Label1.Text += "</ul>"
        Label1.Text += "</div>"


        Label1.Text += "<div class=""admin_left_nav"">"
        Label1.Text += "<ol>"
        Label1.Text += "<li>文章管理</li>"
        Label1.Text += "</ol>"
        Label1.Text += "<ul>"
        Label1.Text += "<li>"
        Label1.Text += "<table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"">"
        Label1.Text += "<tr>"
        Label1.Text += "<td width=""46%"" class=""wuse12"">文章管理 </td>"
        Label1.Text += "<td width=""54%"" align=""center"" class=""wuse12""><a href=""admin_add_new.aspx"" target=""mainFrame"">添加</a> | <a href=""admin_new.aspx"" target=""mainFrame"">管理</a></td>"
        Label1.Text += "</tr>"
        Label1.Text += "</table>"
        Label1.Text += "</li>"
        If ubb.xml_tables("red_parrot.xml", "parrot_newslei") = "True" Then
            Label1.Text += "<li><a href=""admin_add_new_lei.aspx"" target=""mainFrame"">文章分类管理</a></li>"
        End If
        If ubb.xml_tables("red_parrot.xml", "parrot_newstoupiao") = "True" Then
            Label1.Text += "<li><a href=""admin_new_diaocha.aspx"" target=""mainFrame"">文章投票管理</a></li>"
        End If
        If ubb.xml_tables("red_parrot.xml", "parrot_newscaiji") = "True" Then
            Label1.Text += "<li><a href=""admin_news_gather_tables.aspx"" target=""mainFrame"">文章采集中心</a></li>"
        End If
        Label1.Text += "<li><a href=""admin_new_pl.aspx"" target=""mainFrame"">文章评论管理</a></li>"
        Label1.Text += "</ul>"
        Label1.Text += "</div>"


        ' The shop block is written only when parrot_shop is "True"; the order link inside it also
        ' needs parrot_shop_dd.
        If ubb.xml_tables("red_parrot.xml", "parrot_shop") = "True" Then
            Label1.Text += "<div class=""admin_left_nav"">"
            Label1.Text += "<ol>"
            Label1.Text += "<li>商品管理</li>"
            Label1.Text += "</ol>"
            Label1.Text += "<ul>"
            Label1.Text += "<li>"
            Label1.Text += "<table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"">"
            Label1.Text += "<tr>"
            Label1.Text += "<td width=""46%"" class=""wuse12"">商品管理 </td>"
            Label1.Text += "<td width=""54%"" align=""center"" class=""wuse12""><a href=""admin_add_changpin.aspx"" target=""mainFrame"">添加</a> | <a href=""admin_changpin.aspx"" target=""mainFrame"">管理</a></td>"
            Label1.Text += "</tr>"
            Label1.Text += "</table>"
            Label1.Text += "</li>"
            Label1.Text += "<li><a href=""admin_add_changpin_lei.aspx"" target=""mainFrame"">商品分类管理</a></li>"
            Label1.Text += "<li><a href=""admin_add_changpin_pp_lei.aspx"" target=""mainFrame"">品牌分类管理</a></li>"

            If ubb.xml_tables("red_parrot.xml", "parrot_shop_dd") = "True" Then
                Label1.Text += "<li><span ><a href=""admin_add_changpin_dd.aspx"" target=""mainFrame"">商品订单管理</a><a href=""admin_gg.aspx"" target=""mainFrame"" ></a></span></li>"
            End If
            Label1.Text += "<li><a href=""admin_cp_pl.aspx"" target=""mainFrame"">商品评论管理</a></li>"
            Label1.Text += "</ul>"
            Label1.Text += "</div>"
        End If
        ' The mailbox and forum blocks below are nested inside this check, so they show only when
        ' parrot_user is also "True". Enabling parrot_bbs alone shows nothing.
        If ubb.xml_tables("red_parrot.xml", "parrot_user") = "True" Then
            Label1.Text += "<div class=""admin_left_nav"">"
            Label1.Text += "<ol>"
            Label1.Text += "<li>会员管理</li>"
            Label1.Text += "</ol>"
            Label1.Text += "<ul>"
            Label1.Text += "<li><a href=""admin_user.aspx"" target=""mainFrame"">会员列表管理</a></li>"
            Label1.Text += "<li><a href=""admin_user_lei.aspx"" target=""mainFrame"">会员分类管理</a></li>"
            If ubb.xml_tables("red_parrot.xml", "parrot_usergoods") = "True" Then
                Label1.Text += "<li><a href=""admin_goods.aspx"" target=""mainFrame"">会员物品管理</a></li>"
            End If
            Label1.Text += "</ul>"
            Label1.Text += "</div>"


            If ubb.xml_tables("red_parrot.xml", "parrot_user_emali") = "True" Then
                Label1.Text += "<div class=""admin_left_nav"">"
                Label1.Text += "<ol>"
                Label1.Text += "<li>站内信箱</li>"
                Label1.Text += "</ol>"
                Label1.Text += "<ul>"
                Label1.Text += "<li><a href=""admin_email_add.aspx"" target=""mainFrame"" >写信件</a></li>"
                ' The mailbox names are URL-encoded because they are non-ASCII text passed in the
                ' query string to admin_email.aspx.
                Label1.Text += "<li><a href=""admin_email.aspx?email=" & Server.UrlEncode("收件箱") & """ target=""mainFrame"">收件箱</a></li>"
                Label1.Text += "<li><a href=""admin_email.aspx?email=" & Server.UrlEncode("发件箱") & """ target=""mainFrame"">发件箱</a></li>"
                Label1.Text += "</ul>"
                Label1.Text += "</div>"
            End If

            If ubb.xml_tables("red_parrot.xml", "parrot_bbs") = "True" Then
                Label1.Text += "<div class=""admin_left_nav"">"
                Label1.Text += "<ol>"
                Label1.Text += "<li>论坛管理</li>"
                Label1.Text += "</ol>"
                Label1.Text += "<ul>"
                Label1.Text += "<li><a href=""admin_bbs_lei.aspx"" target=""mainFrame"">论坛类别管理</a></li>"
                Label1.Text += "<li><a href=""admin_bbs_texttable.aspx"" target=""mainFrame"">论坛主题管理</a></li>"
                Label1.Text += "</ul>"
                Label1.Text += "</div>"
            End If
        End If

        Label1.Text += "<div class=""admin_left_nav"">"
        Label1.Text += "<ol>"
        Label1.Text += "<li>自定义功能集成</li>"
        Label1.Text += "</ol>"
        Label1.Text += "<ul>"
        ' Each file directly in ../user_system counts only if a folder with the same name minus
        ' the extension sits beside it; for example, abc.txt needs abc/. GetFiles throws
        ' DirectoryNotFoundException if ../user_system itself is absent.
        For Each wn As String In System.IO.Directory.GetFiles(Server.MapPath("../user_system"))
            If Directory.Exists(Server.MapPath("../user_system/" & System.IO.Path.GetFileNameWithoutExtension(wn))) Then
                ' The file content must split on "|" into exactly four fields. Field 0 is the
                ' label and field 1 is a path relative to user_system; fields 2 and 3 are not used
                ' here.
                Dim aaaa As String() = ubb.request_file("../user_system/" & Path.GetFileName(wn)).Split("|")
                If aaaa.Length = 4 Then
                    ' "Tool|abc/index.aspx|x|y" gives a link to ../user_system/abc/index.aspx
                    ' labelled Tool. An empty second field gives a plain, unlinked item.
                    If aaaa(1) <> "" Then
                        Label1.Text += "<li><a href=""../user_system/" & aaaa(1) & """ target=""mainFrame"">" & aaaa(0) & "</a></li>"
                    Else
                        Label1.Text += "<li>" & aaaa(0) & "</li>"
                    End If
                End If
            End If
        Next
        Label1.Text += "</ul>"
        Label1.Text += "</div>"

        Label1.Text += "<div class=""admin_left_nav"">"
        Label1.Text += "<ol>"
        Label1.Text += "<li>其他管理</li>"
        Label1.Text += "</ol>"
        Label1.Text += "<ul>"
        If ubb.xml_tables("red_parrot.xml", "parrot_form") = "True" Then
            Label1.Text += "<li><a href=""admin_form.aspx"" target=""mainFrame"" >自定义表单管理</a></li>"
        End If
        Label1.Text += "<li><a href=""admin_diaocha.aspx"" target=""mainFrame"">在线调查管理</a></li>"
        Label1.Text += "<li><a href=""admin_liuyan.aspx"" target=""mainFrame"">留言管理</a></li>"
        If ubb.xml_tables("red_parrot.xml", "parrot_onlinetalk") = "True" Then
            ' Unlike the other entries, this one opens admin_Customerserver.aspx in a separate
            ' fixed-size window instead of the frame.
            Label1.Text += "<li onClick=""window.open('admin_Customerserver.aspx','','width=655,height=520,resizable=no scrollbars=no');""  onmouseover= ""this.style.cursor= 'hand' "" onmouseout= ""this.style.cursor= 'normal'"">在线交谈管理</li>"
            Label1.Text += "<li><a href=""admin_Customer_auto.aspx"" target=""mainFrame"">智能交谈管理</a></li>"
        End If
        If ubb.xml_tables("red_parrot.xml", "parrot_guanguao") = "True" Then
            Label1.Text += "<li><a href=""admin_gg.aspx"" target=""mainFrame"" >广告管理</a></li>"
        End If
        Label1.Text += "<li><a href=""admin_page.aspx"" target=""mainFrame"">文件管理</a></li>"
        Label1.Text += "<li><a href=""admin_youqing.aspx"" target=""mainFrame"">链接管理</a></li>"
        Label1.Text += "<li><a href=""admin_youqing_lei.aspx"" target=""mainFrame"">链接分类</a></li>"
        Label1.Text += "<li><a href=""admin_rz.aspx"" target=""mainFrame"">日志管理</a></li>"
        Label1.Text += "</ul>"
        Label1.Text += "</div>"


        Label1.Text += "<div class=""admin_left_nav"">"
        Label1.Text += "<ol>"
        Label1.Text += "<li>后台管理</li>"
        Label1.Text += "</ol>"
        Label1.Text += "<ul>"
        Dim config_DataSet As New DataSet
        ' Reads the XML file at ubb.url plus "webconfig" into a DataSet. The next line needs a
        ' table named "item" with at least one row, or Rows(0) throws.
        config_DataSet.ReadXml(Server.MapPath(ubb.url & "webconfig"))
        ' The backup link appears only when the first item row's parrot2 value is "oledb".
        If config_DataSet.Tables("item").Rows(0).Item("parrot2") = "oledb" Then
            Label1.Text += "<li><a href=""admin_data_bak.aspx"" target=""mainFrame"">数据库备份与恢复</a></li>"
        End If
        Label1.Text += "<li><a href=""admin_admin.aspx"" target=""mainFrame"">后台密码管理</a></li>"
        Label1.Text += "<li><a href=""#"">回到顶部</a></li>"
        ' "?" reloads this page with no query string, rebuilding the panel with current flags and
        ' records.
        Label1.Text += "<li><a href=""?"">刷新导航</a></li>"
        ' Sends admin=out back to this page, which triggers the logout branch near the top of
        ' Page_Load.
        Label1.Text += "<li><a href=""?admin=out"">退出管理</a></li>"
        Label1.Text += "</ul>"
        Label1.Text += "</div>"


    End Sub
End Class
