Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Web.UI.WebControls

Partial Class user_user_adminnews
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Helper instance shared by every handler here for database queries, query-string reads,
    ''' config lookups and the login check.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Batch of SQL statements, each prefixed with the ▓ separator. Each bulk handler rebuilds it
    ''' from scratch, then strips the leading ▓ before passing it to sql_execute.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' Comma-led list of category ids this user may manage, such as ",3,12,7". Page_Load fills it,
    ''' and it runs before click events on a postback. The bulk handlers skip any article whose
    ''' new_flei that list_contains does not find here.
    ''' </summary>
    Dim admin_catgory As String
    ''' <summary>
    ''' Carries the current search text and category filter as a query string. It is public so the
    ''' page markup can read it.
    ''' </summary>
    Public url_string As String


    ''' <summary>
    ''' Adds a disabled attribute to each option whose value list_contains does not find in
    ''' catgory_id. Options with an empty value, such as "show all categories", are never disabled.
    ''' </summary>
    Sub DisAbleDropDownListItem(ByVal ddl As DropDownList, ByVal catgory_id As String)
        For Each li As ListItem In ddl.Items
            If li.Value <> "" AndAlso ubb.list_contains(catgory_id, li.Value) = False Then
                li.Attributes.Add("disabled", "disabled")
            End If
        Next
    End Sub


    ''' <summary>
    ''' Checks login, works out the permitted categories, and rebuilds the category dropdown. It
    ''' then builds the article filter, binds one page of results and renders the pager. The click
    ''' handlers call it again after their changes so the grid shows fresh data.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.user_login_boolean = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" + ubb.url + "User_Login.aspx';</script>")
            Response.End()
        End If


        ' Returning false from the confirm dialog cancels the postback, so the delete click
        ' handler never runs.
        new_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文章删除操作')) {return false;}")


        '越权操作DEBUG


        Dim user_admingrade As String = ubb.tables("select user_admingrade from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'").rows(0).item("user_admingrade")
        ' Collects ",id" for every permitted category, so the result always starts with a comma.
        Dim str As String = ""
        ' A user with no admin grades is sent to the ordinary news page.
        If user_admingrade = "" Then
            Response.Redirect("user_news.aspx")
        Else

            Dim user_admingrade_lei() As String = user_admingrade.ToString.Split(",")
            For a As Integer = 0 To user_admingrade_lei.Length - 1
                ' Matches the category itself plus any row whose new_lei_pag path ends in "/id" or
                ' contains "/id/", which pulls in its subcategories. For example, grade "3" with a
                ' child 12 adds ",3,12".
                Dim new_lei_id As DataTable = ubb.tables("select new_lei_id from wn_new_lei where new_lei_id=" & user_admingrade_lei(a) & " or (new_lei_pag like '%/" & user_admingrade_lei(a) & "' or new_lei_pag like '%/" & user_admingrade_lei(a) & "/%')")
                For i As Integer = 0 To new_lei_id.Rows.Count - 1
                    str = str & "," & new_lei_id.Rows(i).Item("new_lei_id")
                Next
            Next
            admin_catgory = str
            ' Stops the response when the user has no categories, or when the requested sou_flei
            ' is outside the permitted set.
            If str = "" OrElse (ubb.query_string("sou_flei") <> "" AndAlso ubb.list_contains(str, ubb.query_string("sou_flei")) = False) Then
                Response.Write("<script>alert('注意：请不要越权使用本系统');document.location.href='user_news.aspx';</script>")
                Response.End()
            End If

        End If
        '越权 end

        url_string = "sou=" & Server.UrlEncode(ubb.query_string("sou")) & "&sou_flei=" & ubb.query_string("sou_flei")
        new_sou_bt.Text = ubb.query_string("sou")
        ' The dropdown is rebuilt on every load. Its first entry has an empty value and means all
        ' categories.
        new_sou_lei.Items.Clear()
        new_sou_lei.Items.Insert(0, New ListItem("显示所有分类", ""))

        ' Expects the file text as "name,id|name,id". A malformed entry throws and shows the sync
        ' message, and entries added before it stay in the list.
        Dim catgory() As String = ubb.request_file("../web_xml/news_catgory.xml").Split("|")
        Try
            For i As Integer = 0 To catgory.Length - 1
                Dim Member() As String = catgory(i).Split(",")
                new_sou_lei.Items.Insert(i + 1, New ListItem(Member(0), Member(1)))
            Next
        Catch ex As Exception
            Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
        End Try
        new_sou_lei.SelectedValue = ubb.query_string("sou_flei")

        DisAbleDropDownListItem(new_sou_lei, str)

        ' The pz_bt setting is used as the number of rows per page.
        Dim pz_page As String = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt") 'pz_page每页显示的数据
        Dim row_name As String 'select的参数
        Dim wname As String 'where查询的参数条件
        Dim wn_keys As String 'order by 排序方式
        row_name = "new_id,new_tw,new_image,new_bt,new_catgory,new_bt_color,new_paihang,new_Author,new_top,new_ghost,new_shijian,new_verify,new_url,new_pl"
        wname = ""
        wn_keys = "order by new_id desc"
        ' Every filter fragment starts with "and" because the count query below appends the
        ' fragments after "new_id>0".
        If ubb.query_string("sou") <> "" Then wname = wname & "and new_bt like '%" & ubb.nbb(Server.UrlDecode(ubb.query_string("sou"))) & "%'"
        If ubb.query_string("sou_flei") <> "" Then wname = wname & "and new_flei='" & ubb.query_string("sou_flei") & "'"
        ' With no category chosen, only permitted categories are listed. str is non-empty here,
        ' because an empty str ended the response above. Remove drops the leading comma, so
        ' ",3,12" becomes in ('3','12').
        If ubb.query_string("sou_flei") = "" Then wname = wname & " and new_flei in ('" & Replace(str.Remove(0, 1), ",", "','") & "')"
        ' A missing or unrecognised new_zt adds no status filter.
        Select Case ubb.query_string("new_zt")
            Case "Top"
                wname = wname & " and new_top='True'"
            Case "Flash"
                wname = wname & " and new_ghost='True'"
            Case "Image"
                wname = wname & " and new_image='True'"
            Case "Bbs"
                wname = wname & " and new_pl='True'"
            Case "Verify"
                wname = wname & " and new_verify='True'"
        End Select

        '数据库查询开始
        data_new_data.DataSource = ubb.tables(ubb.sql_page(pz_page, row_name, "wn_new", "new_id", ubb.query_string("page_ye"), wname, wn_keys, 2))
        data_new_data.DataBind()
        '分页条
        Dim total_new As Integer = ubb.scalar("select count(*) from wn_new where new_id>0" & wname)
        ' The page count is rounded up: 45 rows at 20 per page gives (45+19)\20 = 3.
        web_page.Text = ubb.web_page(total_new, (total_new + pz_page - 1) \ pz_page)
    End Sub

    ''' <summary>
    ''' For each posted id that parses as a number, names an existing article and sits in a
    ''' permitted category, this removes its image files straight away. It then queues deletes of
    ''' the article and its wn_new_pl rows, plus a points deduction for the author. The files go
    ''' before any SQL runs.
    ''' </summary>
    Protected Sub new_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_quantity_delete.Click
        If Request.Form("adminnews_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("adminnews_int_id").Split(",").Length - 1
                Dim adminnews_id As Long
                If Not Long.TryParse(Request.Form("adminnews_int_id").Split(",")(i), adminnews_id) Then Continue For
                Dim sql_new_image As New DataTable
                sql_new_image = ubb.tables("select new_image,new_flei,new_Author from wn_new where new_id=" & Request.Form("adminnews_int_id").Split(",")(i))
                If sql_new_image.Rows.Count = 0 Then Continue For
                If Not ubb.list_contains(admin_catgory, sql_new_image.Rows(0).Item("new_flei").ToString()) Then Continue For
                ' The stored value "False" means the article has no image, so no file delete is
                ' attempted.
                If sql_new_image.Rows(0).Item("new_image") <> "False" Then
                    System.IO.File.Delete(Server.MapPath("../file_newsimages/" & sql_new_image.Rows(0).Item("new_image")))
                    System.IO.File.Delete(Server.MapPath("../file_newsimages/sl/" & sql_new_image.Rows(0).Item("new_image")))
                End If
                ' The original posted string, not the parsed adminnews_id, is concatenated into
                ' the statements.
                sql_commandtext = sql_commandtext & "▓delete from wn_new where new_id=" & Request.Form("adminnews_int_id").Split(",")(i)
                sql_commandtext = sql_commandtext & "▓delete from wn_new_pl where pl_uid=" & Request.Form("adminnews_int_id").Split(",")(i)
                ' The deducted amount is read from the pz_jifen_add_news entry in web_config.xml.
                sql_commandtext = sql_commandtext & "▓update wn_user set user_jifen=user_jifen-" & ubb.xml_tables("web_config.xml", "pz_jifen_add_news") & " where user_uid='" & Replace(sql_new_image.Rows(0).Item("new_Author"), "'", "''") & "'"
            Next
            ' All queued statements go to sql_execute in one call once the leading separator is
            ' removed.
            If sql_commandtext <> "" Then ubb.sql_execute(CStr(sql_commandtext.Remove(0, 1)))
        End If
        ' Rebinding here makes the deletions visible. Page_Load's permission checks therefore run
        ' twice in this request.
        Page_Load(sender, e)
    End Sub


    ''' <summary>
    ''' Same id parsing and permission filtering as delete, but it marks each permitted article as
    ''' reviewed ('已审').
    ''' </summary>
    Protected Sub new_quantity_verify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_quantity_verify.Click
        If Request.Form("adminnews_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("adminnews_int_id").Split(",").Length - 1
                Dim adminnews_id As Long
                If Not Long.TryParse(Request.Form("adminnews_int_id").Split(",")(i), adminnews_id) Then Continue For
                Dim verify_flei As DataTable = ubb.tables("select new_flei from wn_new where new_id=" & adminnews_id)
                If verify_flei.Rows.Count = 0 OrElse Not ubb.list_contains(admin_catgory, verify_flei.Rows(0).Item("new_flei").ToString()) Then Continue For
                sql_commandtext = sql_commandtext & "▓update wn_new set new_verify='已审' where new_id=" & Request.Form("adminnews_int_id").Split(",")(i)
            Next
            If sql_commandtext <> "" Then ubb.sql_execute(CStr(sql_commandtext.Remove(0, 1)))
        End If
        Page_Load(sender, e)
    End Sub

    ''' <summary>
    ''' Mirror of the verify handler, setting each permitted article back to unreviewed ('未审').
    ''' </summary>
    Protected Sub new_quantity_notverify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_quantity_notverify.Click
        If Request.Form("adminnews_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("adminnews_int_id").Split(",").Length - 1
                Dim adminnews_id As Long
                If Not Long.TryParse(Request.Form("adminnews_int_id").Split(",")(i), adminnews_id) Then Continue For
                Dim verify_flei As DataTable = ubb.tables("select new_flei from wn_new where new_id=" & adminnews_id)
                If verify_flei.Rows.Count = 0 OrElse Not ubb.list_contains(admin_catgory, verify_flei.Rows(0).Item("new_flei").ToString()) Then Continue For
                sql_commandtext = sql_commandtext & "▓update wn_new set new_verify='未审' where new_id=" & Request.Form("adminnews_int_id").Split(",")(i)
            Next
            If sql_commandtext <> "" Then ubb.sql_execute(CStr(sql_commandtext.Remove(0, 1)))
        End If
        ' Rebinds the grid so the changed review states show on the returned page.
        Page_Load(sender, e)
    End Sub
End Class
