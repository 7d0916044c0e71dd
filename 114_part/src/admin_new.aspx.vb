Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class qiye_admin_admin_new
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public ubb As New functionubb
    Private sql_commandtext As String

    Public url_string As String

    Private sql_count As Int32

    ''' <summary>
    ''' Adds a disabled attribute to every item whose value is the literal "False"; Page_Load gives
    ''' that value to categories flagged False, so they show in the move list but can't be picked.
    ''' It is called at the end of every Page_Load because ListItem attributes are not kept in view
    ''' state.
    ''' </summary>
    Sub DisAbleDropDownListItem(ByVal ddl As DropDownList) 'ddl中值为False的Item添加disabled属性
        For Each item As ListItem In ddl.Items
            If item.Value = "False" Then
                item.Attributes.Add("disabled", "disabled")
            End If
        Next
    End Sub


    ''' <summary>
    ''' On every request, including the second run each button handler triggers, this reads the page
    ''' size, builds the filter from the query string, binds the grid and renders the pager; the
    ''' dropdowns are filled only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' Runs before any other work, on every load and on every re-run from the handlers.
        ubb.cms_anquan()
        ' If the confirm dialog is cancelled, the script returns false, so no postback happens and
        ' new_quantity_delete_Click never runs.
        new_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文章删除操作')) {return false;}")
        ' Encoded so the values can be appended to links as they are, e.g. a search for "a b"
        ' becomes sou=a+b.
        url_string = "sou=" & Server.UrlEncode(ubb.query_string("sou")) & "&sou_flei=" & Server.UrlEncode(ubb.query_string("sou_flei"))

        ' The lists are filled only once; on postback, view state restores them, and filling them
        ' again would duplicate every entry.
        If IsPostBack = False Then
            ' The "-1" placeholder is what new_quantity_up_Click checks to refuse a move when no
            ' target category was chosen.
            new_quantity_lei.Items.Insert(0, New ListItem("请选择分类", "-1"))
            ' Empty value means "all", because the category condition below is only added when
            ' sou_flei is non-empty.
            new_sou_lei.Items.Insert(0, New ListItem("显示所有分类", ""))

            ' The content is split on | into records, and each record on commas: field 0 is the
            ' display name, field 1 the value, field 2 a flag.
            Dim news_catgory_stringMod As String = ubb.request_file("../web_xml/news_catgory.xml")
            Dim news_catgory_strings() As String = news_catgory_stringMod.Split("|"c)
            Dim i As Integer
            Dim stringMods() As String

            Try
                For i = 0 To news_catgory_strings.Length - 1
                    stringMods = news_catgory_strings(i).Split(","c)
                    ' A record with fewer than three fields makes stringMods(2) throw; the Catch
                    ' reports a sync error, and items inserted before that record stay in the
                    ' lists.
                    If stringMods(2) = "False" Then
                        ' Inserting at i + 1 keeps file order after the placeholder at index 0. A
                        ' record "X,5,False" gets value "False" here, so it is disabled later, but
                        ' keeps value 5 in the search list.
                        new_quantity_lei.Items.Insert(i + 1, New ListItem(stringMods(0), stringMods(2)))
                    Else
                        new_quantity_lei.Items.Insert(i + 1, New ListItem(stringMods(0), stringMods(1)))
                    End If

                    new_sou_lei.Items.Insert(i + 1, New ListItem(stringMods(0), stringMods(1)))
                Next
                ' SelectedValue is only set when the value exists, because assigning a value that
                ' is not in the list throws.
                If new_sou_lei.Items.FindByValue(ubb.query_string("sou_flei")) IsNot Nothing Then
                    new_sou_lei.SelectedValue = ubb.query_string("sou_flei")
                End If
                new_sou_bt.Text = ubb.query_string("sou")
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try
        End If

        ' This is the page size, used for both the page query and the page count. It assumes wn_pz
        ' has at least one row, and a value of 0 makes the integer division for the page count
        ' throw.
        sql_count = Int(ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt"))

        ' Each condition starts with "and" because both queries put their own base condition in
        ' front of this string.
        Dim where As String = ""
        Dim orderby As String = "order by new_id desc"
        Dim field As String = "new_id,new_catgory,new_tw,new_image,new_bt,new_bt_color,new_paihang,new_Author,new_top,new_ghost,new_shijian,new_verify,new_url,new_pl,new_toptime"


        ' The search text is URL-decoded and passed through ubb.nbb, then wrapped in % so it
        ' matches anywhere in the title.
        If ubb.query_string("sou") <> "" Then
            where &= "and new_bt like '%" & ubb.nbb(Server.UrlDecode(ubb.query_string("sou"))) & "%'"
        End If

        ' Single quotes are doubled so the value stays inside the SQL string literal.
        If ubb.query_string("sou_flei") <> "" Then
            where &= "and new_flei='" & Replace(ubb.query_string("sou_flei"), "'", "''") & "'"
        End If

        ' A missing or unrecognised new_zt value adds no condition.
        Select Case ubb.query_string("new_zt")
            Case "Top"
                where &= " and new_top='True'"
            Case "Flash"
                where &= " and new_ghost='True'"
            Case "Image"
                where &= " and new_image='True'"
            Case "Bbs"
                where &= " and new_pl='True'"
            Case "Verify"
                where &= " and new_verify='True'"
        End Select

        ' Passes the page size, column list, table, key column, requested page (page_ye), filter
        ' and ordering, so the grid shows one page of the filtered, newest-first list.
        data_new_data.DataSource = ubb.tables(ubb.sql_page(sql_count, field, "wn_new", "new_id", ubb.query_string("page_ye"), where, orderby, 1))
        data_new_data.DataBind()

        ' Uses the same filter as the page query, so the pager counts the rows that are actually
        ' listed.
        Dim data_count As Int32 = ubb.scalar("select count(*) from wn_new where new_id >0 " & where)
        ' Rounds the page count up: 45 rows at 20 per page gives (45+19)\20 = 3, 40 rows gives 2,
        ' and 0 rows gives 0.
        web_page.Text = ubb.web_page(data_count, (data_count + sql_count - 1) \ sql_count)

        DisAbleDropDownListItem(new_quantity_lei)

    End Sub

    '批量删除新闻
    Protected Sub new_quantity_delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_delete.Click
        ' Request.Form joins repeated fields of the same name with commas, so each comma-separated
        ' element is one id.
        If Request.Form("news_int_id") <> "" Then
            Dim newsmod As DataTable
            Dim i As Integer
            sql_commandtext = ""
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                ' Val turns each element into a number, and text with no leading digits becomes 0.
                ' Ids that match no row are skipped.
                newsmod = ubb.tables("select new_image from wn_new where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i)))
                If newsmod.Rows.Count = 0 Then Continue For
                ' "False" means the article has no image. Otherwise the value is a file name, and
                ' both the full-size copy and the copy under sl are deleted; errors are swallowed,
                ' so a missing file does not stop the delete.
                If newsmod.Rows(0).Item("new_image") = "False" Then
                Else
                    Try
                        File.Delete(Server.MapPath("../file_newsimages/" & newsmod.Rows(0).Item("new_image")))
                        File.Delete(Server.MapPath("../file_newsimages/sl/" & newsmod.Rows(0).Item("new_image")))
                    Catch ex As Exception
                    End Try
                End If
                ' Articles whose author is not "admin" take pz_jifen_add_news points from that
                ' user. All lookups run before any statement executes, so they still see the rows
                ' that are being deleted.
                If ubb.tables("select new_Author from wn_new where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))).Rows(0).Item("new_Author") <> "admin" Then
                    sql_commandtext &= "▓update wn_user set user_jifen=user_jifen-" & ubb.xml_tables("web_config.xml", "pz_jifen_add_news") & " where user_uid='" & ubb.tables("select * from wn_new where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))).Rows(0).Item("new_Author") & "'"
                End If
                ' Comments, then moods, then the article itself are queued for deletion, all keyed
                ' by the article id.
                sql_commandtext &= "▓delete from wn_new_pl where pl_uid=" & Val(Request.Form("news_int_id").Split(","c)(i))
                sql_commandtext &= "▓delete from wn_new_mood where mood_news_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
                sql_commandtext &= "▓delete from wn_new where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ' The string stays empty when no id matched a row, and Remove(0, 1) would throw on an
            ' empty string, hence the check.
            If sql_commandtext <> "" Then
                ' Each statement starts with ▓; dropping the first character leaves the statements
                ' separated without a leading separator.
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If

        ' Page_Load already ran before this click event; running it again rebinds the grid so it
        ' shows the changes just made.
        Page_Load(sender, e)
    End Sub

    '批量审核
    Protected Sub new_quantity_verify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_verify.Click
        ' Any non-empty form value gives at least one statement, so the string is never empty when
        ' Remove(0, 1) runs.
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_verify='已审' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '批量不审核
    Protected Sub new_quantity_notverify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_notverify.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_verify='未审' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '批量置顶
    Protected Sub new_quantity_top_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_top.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_top='True' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '批量撤消置顶
    Protected Sub new_quantity_qxtop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_qxtop.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_top='False' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '转移新闻分类
    Protected Sub new_quantity_up_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_up.Click
        ' new_quantity_lei.Text is the selected value, so the "-1" placeholder blocks the move.
        ' Moved articles also get new_zlei reset to 'False'.
        If Request.Form("news_int_id") <> "" AndAlso new_quantity_lei.Text <> "-1" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_flei='" & Replace(new_quantity_lei.Text, "'", "''") & "',new_zlei='False' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '撤消幻灯片
    Protected Sub new_quantity_ghost_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_ghost.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_ghost='False' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '排行递加函数
    Protected Sub new_quantity_paihang_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_paihang.Click
        ' The chosen operator must be an existing item of new_paihang_strings, because its text
        ' goes straight into the SQL.
        If Request.Form("news_int_id") <> "" AndAlso new_paihang_strings.Items.FindByValue(new_paihang_strings.Text) IsNot Nothing Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                ' With operator "+" and amount "5", this builds new_paihang=new_paihang+5; a
                ' non-numeric amount becomes 0 through Val.
                sql_commandtext &= "▓update wn_new set new_paihang=new_paihang" & new_paihang_strings.Text & Val(new_paihang_string.Text) & " where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '批量将新闻评论关闭
    Protected Sub new_quantity_pl_False_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_pl_False.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_pl='False' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub


    '批量将新闻评论打开
    Protected Sub new_quantity_pl_True_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_pl_True.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                sql_commandtext &= "▓update wn_new set new_pl='True' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    '发布到幻灯片
    Protected Sub new_quantity_ghostON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles new_quantity_ghostON.Click
        If Request.Form("news_int_id") <> "" Then
            sql_commandtext = ""
            Dim i As Integer
            For i = 0 To Request.Form("news_int_id").Split(","c).Length - 1
                ' Only articles with new_tw='True' are put into the slideshow; other selected ids
                ' are left unchanged.
                sql_commandtext &= "▓update wn_new set new_ghost='True' where new_id=" & Val(Request.Form("news_int_id").Split(","c)(i)) & " and new_tw='True'"
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If

        Page_Load(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes every article whose new_shijian falls in the given range, from the start of the
    ''' first day to 23:59:59 on the last. It runs if either box is filled. Unlike the bulk delete,
    ''' it removes no image files and changes no user points.
    ''' </summary>
    Protected Sub delete_newbutton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles delete_newbutton.Click
        If delete_newstimeA.Text <> "" Or delete_newstimeB.Text <> "" Then
            Dim newsmod As DataTable
            Dim i As Integer

            ' Both bounds are formatted by ubb.tostring_time and written as #-delimited date
            ' literals.
            newsmod = ubb.tables("select new_id from wn_new where new_shijian between #" & ubb.tostring_time(delete_newstimeA.Text, "yyyy-MM-dd 00:00:00") & "# and #" & ubb.tostring_time(delete_newstimeB.Text, "yyyy-MM-dd 23:59:59") & "#")
            sql_commandtext = ""
            For i = 0 To newsmod.Rows.Count - 1
                ' Same order as the bulk delete: comments, then moods, then the article.
                sql_commandtext &= "▓delete from wn_new_pl where pl_uid=" & newsmod.Rows(i).Item("new_id")
                sql_commandtext &= "▓delete from wn_new_mood where mood_news_id=" & newsmod.Rows(i).Item("new_id")
                sql_commandtext &= "▓delete from wn_new where new_id=" & newsmod.Rows(i).Item("new_id")
            Next
            If sql_commandtext <> "" Then
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
            ' Only reloads when a date was entered; otherwise the grid keeps what the first
            ' Page_Load bound.
            Page_Load(sender, e)
        End If
    End Sub


End Class
