Imports System.Data
Imports System.Web.UI.WebControls

Partial Class user_user_news
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Public so the page markup can call its helpers; every query, login check and query-string
    ''' read on this page goes through it.
    ''' </summary>
    Public ubb As New functionubb
    Dim new_tb As New DataTable
    Public url_string As String
    ''' <summary>
    ''' Declared but not used here; paging is done in SQL through ubb.sql_page, with one page of
    ''' rows bound at a time.
    ''' </summary>
    Dim pds As New PagedDataSource
    ''' <summary>
    ''' Shared buffer for the batch handlers. Each handler clears it first, then appends statements,
    ''' each one prefixed with ▓.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' Each postback handler below calls this again after its changes, so the list is rebuilt from
    ''' the updated table.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.End stops the request here, so nothing below runs for a visitor who is not
        ' logged in.
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url & "User_Login.aspx';</script>")
            Response.End()
        End If
        new_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文章删除操作')) {return false;}")
        ' Keeps the current search, category and subcategory as a query string.
        Me.url_string = "sou=" & ubb.query_string("sou") & "&sou_flei=" & ubb.query_string("sou_flei") & "&sou_zlei=" & ubb.query_string("sou_zlei")
        new_sou_bt.Text = ubb.query_string("sou")
        '新闻大类
        new_sou_lei.Items.Clear()
        ' Item 0 has an empty value, so choosing it leaves out the category filter below.
        new_sou_lei.Items.Insert(0, New ListItem("显示所有分类", ""))
        Try
            ' The file holds entries separated by "|", each "text,value". For example, "A,1|B,2"
            ' adds A and B at positions 1 and 2.
            Dim new_soult() As String = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
            Dim i As Integer
            For i = 0 To new_soult.Length - 1
                Dim new_soulte() As String = new_soult(i).Split(",")
                new_sou_lei.Items.Insert(i + 1, New ListItem(new_soulte(0), new_soulte(1)))
            Next
        Catch ex As Exception
            ' If the file is missing or an entry has no comma, only the "all" item stays and this
            ' notice is written.
            Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
        End Try
        new_sou_lei.SelectedValue = ubb.query_string("sou_flei")
        '新闻大类结束
        Dim new_id As String = "new_id,new_top,new_tw,new_image,new_Author,new_shijian,new_verify,new_bt,new_bt_color,new_catgory,new_toptime"
        ' Every filter piece starts with "and". This lets the same string be appended after "where
        ' new_id>0" in the count query. The user-name clause always limits the list to the current
        ' user's own articles.
        Dim new_sql As String = "and new_Author='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "' "
        Dim order_sql = "order by new_id desc"
        ' The first row of wn_pz gives the page size. It is used for the paged query and for the
        ' page count.
        Dim pz_bt_int As String = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        If ubb.query_string("sou") <> "" Then new_sql += "and new_bt like '%" & ubb.nbb(Server.UrlDecode(ubb.query_string("sou"))) & "%'"
        If ubb.query_string("sou_flei") <> "" Then new_sql += "and new_flei='" & Replace(ubb.query_string("sou_flei"), "'", "''") & "'"
        If ubb.query_string("sou_zlei") <> "" Then new_sql += "and new_zlei='" & Replace(ubb.query_string("sou_zlei"), "'", "''") & "'"
        data_new_data.DataSource = ubb.tables(ubb.sql_page(pz_bt_int, new_id, "wn_new", "new_id", ubb.query_string("page_ye"), new_sql, order_sql, 2))
        data_new_data.DataBind()
        Dim total_int As Integer = ubb.scalar("select count(*) from wn_new where new_id>0" & new_sql)
        ' Ceiling division for the page count. For example, 45 rows at 20 per page gives
        ' (45+19)\20 = 3.
        web_page.Text = ubb.web_page(total_int, (total_int + pz_bt_int - 1) \ pz_bt_int)
    End Sub

    Protected Sub new_quantity_delete_Click(sender As Object, e As System.EventArgs) Handles new_quantity_delete.Click
        ' news_int_id is the comma-joined set of checked article ids posted by the form.
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim author_sql As String = " and new_Author='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
            For i_js = 0 To Request.Form("news_int_id").Split(",").Length - 1
                Dim new_dt As New DataTable
                ' CLng throws on a non-numeric id, which aborts the whole batch before anything
                ' runs. The author clause makes ids owned by other users return no row, so they
                ' are skipped.
                new_dt = ubb.tables("select new_image from wn_new where new_id=" & CLng(Request.Form("news_int_id").Split(",")(i_js)) & author_sql)
                If new_dt.Rows.Count = 0 Then Continue For
                Try
                    ' The value "False" marks an article with no image. Otherwise both the
                    ' full-size file and the sl copy are removed. File errors are swallowed so the
                    ' rows are still deleted.
                    If new_dt.Rows(0).Item("new_image") <> "False" Then
                        System.IO.File.Delete(Server.MapPath("../file_newsimages/" & new_dt.Rows(0).Item("new_image")))
                        System.IO.File.Delete(Server.MapPath("../file_newsimages/sl/" & new_dt.Rows(0).Item("new_image")))
                    End If
                Catch ex As Exception

                End Try
                sql_commandtext += "▓delete from wn_new where new_id=" & CLng(Request.Form("news_int_id").Split(",")(i_js)) & author_sql
                sql_commandtext += "▓delete from wn_new_pl where pl_uid=" & CLng(Request.Form("news_int_id").Split(",")(i_js))
                ' The configured points are subtracted once for each deleted article.
                sql_commandtext += "▓update wn_user set user_jifen=user_jifen-" & ubb.xml_tables("web_config.xml", "pz_jifen_add_news") & " where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
            Next
            ' Remove(0, 1) drops the leading ▓, so all collected statements are sent in one call.
            If sql_commandtext <> "" Then ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub


    Protected Sub new_quantity_yc_Click(sender As Object, e As System.EventArgs) Handles new_quantity_yc.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim author_sql As String = " and new_Author='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
            For i_js = 0 To Request.Form("news_int_id").Split(",").Length - 1
                Dim new_va As DataTable = ubb.tables("select new_verify from wn_new where new_id=" & CLng(Request.Form("news_int_id").Split(",")(i_js)) & author_sql)
                If new_va.Rows.Count = 0 Then Continue For
                ' Appending only when "隐藏" is absent means repeated hide clicks never stack the
                ' marker.
                If new_va.Rows(0).Item("new_verify").Contains("隐藏") = False Then
                    sql_commandtext += "▓update wn_new set new_verify=new_verify + ' | 隐藏' where new_id=" & CLng(Request.Form("news_int_id").Split(",")(i_js)) & author_sql
                End If
            Next
            If sql_commandtext <> "" Then ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub

    Protected Sub new_quantity_xs_Click(sender As Object, e As System.EventArgs) Handles new_quantity_xs.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim author_sql As String = " and new_Author='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
            For i_js = 0 To Request.Form("news_int_id").Split(",").Length - 1
                Dim new_va As DataTable = ubb.tables("select new_verify from wn_new where new_id=" & CLng(Request.Form("news_int_id").Split(",")(i_js)) & author_sql)
                If new_va.Rows.Count = 0 Then Continue For
                Dim new_verify_text As String = new_va.Rows(0).Item("new_verify")
                If new_verify_text.Contains("隐藏") = True Then
                    ' Every " | 隐藏" is stripped from the stored text. For example, "X | 隐藏"
                    ' becomes "X". Quotes are doubled because the value is written back as a
                    ' literal.
                    sql_commandtext += "▓update wn_new set new_verify='" & Replace(new_verify_text.Replace(" | 隐藏", ""), "'", "''") & "' where new_id=" & CLng(Request.Form("news_int_id").Split(",")(i_js)) & author_sql
                End If
            Next
            If sql_commandtext <> "" Then ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
End Class
