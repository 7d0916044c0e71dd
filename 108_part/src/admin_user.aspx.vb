Imports System.Text.RegularExpressions
Imports System.Web.UI.WebControls
Partial Class qiye_parrot_admin_user
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public r1 As New System.Random()
    ''' <summary>
    ''' Accumulates the batch SQL for one button handler; every handler that uses it first resets it
    ''' to an empty string, so nothing carries over between requests.
    ''' </summary>
    Dim sql_commandtext As String

    ''' <summary>
    ''' Runs on every request, including postbacks, so the user list and pager are always rebuilt.
    ''' The category drop-downs are filled only on the first load so that their selected values
    ''' survive a postback.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Adds a browser confirmation to the batch delete button; returning false cancels the
        ' postback when the admin declines.
        user_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量会员删除操作')) {return false;}")
        ' The spread_delete=True query string empties the whole wn_user_Spread table, then
        ' redirects so a refresh does not repeat it.
        If ubb.query_string("spread_delete") = "True" Then
            ubb.sql_execute("delete from wn_user_Spread")
            Response.Redirect("admin_user.aspx")
        End If
        Dim page_ye As String
        Dim orderbycommand As String
        Dim limitcommand As String = ""
        Dim select_command As String = "user_id,user_uid,user_lei,user_name,user_redB,user_jifen,user_sec,user_login_time"
        orderbycommand = "order by user_id desc"
        ' Page size comes from the first row of wn_pz and is used both for paging the query and
        ' for computing the page count below.
        page_ye = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        ' The column name is pasted into SQL, so only letters, digits and underscores are
        ' accepted; anything else falls back to newest user_id first.
        If ubb.query_string("orderby") <> "" AndAlso Regex.IsMatch(ubb.query_string("orderby"), "^\w+\z") Then
            orderbycommand = "order by " + ubb.query_string("orderby") + " desc"
        Else
            orderbycommand = "order by user_id desc"
        End If
        ' A category filter is applied only if the value passes is_id_list, for example "3".
        If ubb.query_string("select_user_lei") <> "" AndAlso is_id_list(ubb.query_string("select_user_lei")) Then
            limitcommand = "and user_lei=" + ubb.query_string("select_user_lei") + ""
        End If
        ' When both filters are given, this text filter replaces the category filter. Single
        ' quotes in the search text are doubled before going into the LIKE pattern.
        If ubb.query_string("select_user_item") <> "" AndAlso Regex.IsMatch(ubb.query_string("select_user_item"), "^\w+\z") Then
            limitcommand = "and " + ubb.query_string("select_user_item") + " like '%" + Replace(ubb.query_string("select_user_sing"), "'", "''") + "%'"
        End If
        ' The page number is read from the page_ye query string, and the same filter and order
        ' feed the paged query.
        data_user.DataSource = ubb.tables(ubb.sql_page(page_ye, select_command, "wn_user", "user_id", ubb.query_string("page_ye"), limitcommand, orderbycommand, 1))
        data_user.DataBind()
        ' The count uses the same filter, so the pager reflects only the matching users.
        Dim page_int As Integer = ubb.scalar("select count(*) from wn_user where user_id>0" + limitcommand)
        ' Ceiling division for the page count: with 45 users and a page size of 20, (45 + 19) \ 20
        ' gives 3 pages.
        web_page.Text = ubb.web_page(page_int, (page_int + page_ye - 1) \ page_ye)
        If IsPostBack = False Then
            Dim data_table As DataTable = ubb.tables("select user_lei_name,user_lei_id from wn_user_lei")
            user_quantity_lei.DataSource = data_table
            user_quantity_lei.DataTextField = "user_lei_name"
            user_quantity_lei.DataValueField = "user_lei_id"
            user_quantity_lei.DataBind()
            select_user_lei.DataSource = data_table
            select_user_lei.DataTextField = "user_lei_name"
            select_user_lei.DataValueField = "user_lei_id"
            select_user_lei.DataBind()
            ' The "-1" entry is a placeholder at index 0; select_user_lei_SelectedIndexChanged
            ' ignores it.
            select_user_lei.Items.Insert(0, New ListItem("会员类别筛选", "-1"))
        End If
    End Sub
    ''' <summary>
    ''' Returns True only if every comma-separated item parses as an Integer. For example, "3,7,12"
    ''' passes, while "3,,7" fails because the empty item does not parse. Callers rely on this
    ''' before concatenating the ids into SQL.
    ''' </summary>
    Private Function is_id_list(ByVal id_list As String) As Boolean
        For Each id_item As String In id_list.Split(",")
            Dim id_value As Integer
            If Not Integer.TryParse(id_item, id_value) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' For each selected id, removes the user's folder and avatar file, then queues deletes for the
    ''' user's dependent rows across many tables and finally the user row. All SQL runs in a single
    ''' call after the loop.
    ''' </summary>
    Protected Sub user_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles user_quantity_delete.Click
        Dim user_name, user_img As String
        If Request.Form("userspl_int_id") <> "" AndAlso is_id_list(Request.Form("userspl_int_id")) Then
            sql_commandtext = ""
            For ii As Integer = 0 To Request.Form("userspl_int_id").Split(",").Length - 1
                ' Ids with no matching user are skipped, so the Rows(0) lookups below always find
                ' a row.
                If ubb.scalar("select count(*) from wn_user where user_id=" + Request.Form("userspl_int_id").Split(",")(ii)) = 0 Then Continue For
                user_name = ubb.tables("select user_uid from wn_user where user_id=" + Request.Form("userspl_int_id").Split(",")(ii)).Rows(0).Item("user_uid")
                user_img = ubb.tables("select user_img from wn_user where user_id=" + Request.Form("userspl_int_id").Split(",")(ii)).Rows(0).Item("user_img")
                Try
                    ' File cleanup errors are swallowed so that a missing file does not stop the
                    ' database deletes. Files are removed before any SQL runs.
                    If System.IO.Directory.Exists(Server.MapPath(ubb.url() + "user/user_document/" + user_name)) Then
                        System.IO.Directory.Delete(Server.MapPath(ubb.url() + "user/user_document/" + user_name), True)
                    End If
                    ' The avatar file is deleted for any image other than img-28.gif.
                    If user_img <> "img-28.gif" Then
                        System.IO.File.Delete(Server.MapPath("../file_editorfile/" + user_img))
                    End If

                Catch ex As Exception

                End Try
                sql_commandtext = sql_commandtext + "▓delete from wn_email where email_my_name='" + user_name + "' or email_your_name='" + user_name + "'"
                ' Replies on each of the user's threads are queued before the threads themselves.
                Dim bbs_text_da As DataTable = ubb.tables("select bbs_text_id from wn_bbs_text where bbs_text_user_uid='" + user_name + "'")
                For bbs_nian As Integer = 0 To bbs_text_da.Rows.Count - 1
                    sql_commandtext = sql_commandtext & ("▓delete from wn_bbs_reply where bbs_reply_text_id=" & bbs_text_da.Rows(bbs_nian).Item("bbs_text_id"))
                Next
                sql_commandtext = sql_commandtext + "▓delete from wn_bbs_reply where bbs_reply_user_uid='" + user_name + "'"
                sql_commandtext = sql_commandtext + "▓delete from wn_bbs_text where bbs_text_user_uid='" + user_name + "'"
                sql_commandtext = sql_commandtext + "▓delete from wn_user_notepad where user_notepad_uid=" + Request.Form("userspl_int_id").Split(",")(ii)
                sql_commandtext = sql_commandtext + "▓delete from wn_user_redblog where log_user_id=" + Request.Form("userspl_int_id").Split(",")(ii)
                sql_commandtext = sql_commandtext + "▓delete from wn_user_scoring where s_uid=" + Request.Form("userspl_int_id").Split(",")(ii)
                sql_commandtext = sql_commandtext + "▓delete from wn_user_Spread where s_uid=" + Request.Form("userspl_int_id").Split(",")(ii)
                ' Other users who point to this uid have that link cleared rather than being
                ' deleted.
                sql_commandtext = sql_commandtext + "▓update wn_user set user_recommend_uid='' where user_recommend_uid='" + user_name + "'"

                ' For each news row authored by the user, its image and thumbnail are deleted
                ' unless new_image is the text "False". The news row and its wn_new_pl rows are
                ' then queued.
                Dim user_new_da As DataTable = ubb.tables("select new_id,new_image from wn_new where new_Author='" + user_name + "'")
                For xxx As Integer = 0 To user_new_da.Rows.Count - 1
                    Try
                        If user_new_da.Rows(xxx).Item("new_image") <> "False" Then
                            System.IO.File.Delete(Server.MapPath("../file_newsimages/" & user_new_da.Rows(xxx).Item("new_image")))
                            System.IO.File.Delete(Server.MapPath("../file_newsimages/sl/" & user_new_da.Rows(xxx).Item("new_image")))
                        End If
                    Catch ex As Exception

                    End Try
                    sql_commandtext = sql_commandtext & ("▓delete from wn_new where new_id=" & user_new_da.Rows(xxx).Item("new_id"))
                    sql_commandtext = sql_commandtext & ("▓delete from wn_new_pl where pl_uid=" & user_new_da.Rows(xxx).Item("new_id"))
                Next
                sql_commandtext = sql_commandtext + "▓delete from wn_new_pl where pl_user_name='" + user_name + "'"
                sql_commandtext = sql_commandtext + "▓delete from wn_cp_pl where pl_user_name='" + user_name + "'"
                ' The user row is queued last, after all rows that refer to it.
                sql_commandtext = sql_commandtext + "▓delete from wn_user where user_id=" + Request.Form("userspl_int_id").Split(",")(ii)
            Next


            ' Each statement was prefixed with ▓, so the first character is removed before the
            ' joined string is passed to ubb.sql_execute. If no id matched, nothing is executed.
            If sql_commandtext <> "" Then ubb.sql_execute(sql_commandtext.Remove(0, 1))

        End If
        ' Redirecting reloads the list with the rows removed and prevents a refresh from reposting
        ' the delete.
        Response.Redirect("admin_user.aspx")
    End Sub
    ''' <summary>
    ''' Moves every selected user to the category chosen in user_quantity_lei, queuing one update
    ''' per id.
    ''' </summary>
    Protected Sub user_quantity_uplei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles user_quantity_uplei.Click
        Dim user_lei_value As Integer
        ' The category value must parse as an Integer before it is placed in SQL.
        If Request.Form("userspl_int_id") <> "" AndAlso is_id_list(Request.Form("userspl_int_id")) AndAlso Integer.TryParse(user_quantity_lei.Text, user_lei_value) Then
            sql_commandtext = ""
            For ii As Integer = 0 To Request.Form("userspl_int_id").Split(",").Length - 1
                sql_commandtext = sql_commandtext + "▓update wn_user set user_lei=" + user_lei_value.ToString() + " where user_id=" + Request.Form("userspl_int_id").Split(",")(ii)
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        ' Page_Load has already bound the list before this click handler ran, so it is called
        ' again to show the changed rows.
        Page_Load(sender, e)
    End Sub
    Protected Sub user_upjifen_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles user_upjifen_ok.Click
        Dim jifen_value As Integer
        ' The operator must be one of the drop-down's own values and at most one of + - * /. The
        ' amount must parse as an Integer and the ids must pass is_id_list.
        If Request.Form("userspl_int_id") <> "" And user_up_jifen2.Text <> "" AndAlso is_id_list(Request.Form("userspl_int_id")) AndAlso Integer.TryParse(user_up_jifen2.Text, jifen_value) AndAlso user_up_jifen1.Items.FindByValue(user_up_jifen1.Text) IsNot Nothing AndAlso Regex.IsMatch(user_up_jifen1.Text, "^[+\-*/]?\z") Then
            sql_commandtext = ""
            For ii As Integer = 0 To Request.Form("userspl_int_id").Split(",").Length - 1
                ' For example, operator "+" and amount 5 produce user_jifen=user_jifen+(5) for
                ' each id.
                sql_commandtext = sql_commandtext + "▓update wn_user set user_jifen=user_jifen" + user_up_jifen1.Text + "(" + jifen_value.ToString() + ") where user_id=" + Request.Form("userspl_int_id").Split(",")(ii)
                ' A wn_user_scoring record is written for each id, holding the operator and amount
                ' text (for example "+5") and the explanation with its quotes doubled.
                sql_commandtext = sql_commandtext + "▓insert into wn_user_scoring(s_uid,s_control_scoring,s_explain)values('" + Request.Form("userspl_int_id").Split(",")(ii) + "','" + user_up_jifen1.Text + user_up_jifen2.Text + "','" + Replace(user_up_jfexplain.Text, "'", "''") + "')"
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        ' Called again so the list shows the updated values, as in the category handler above.
        Page_Load(sender, e)
    End Sub

    ''' <summary>
    ''' Runs once per repeater row and issues up to three count queries for it.
    ''' </summary>
    Protected Sub data_user_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles data_user.ItemDataBound
        Dim image1 As System.Web.UI.WebControls.Image
        Dim user_notepad_int1, user_goods_int1, user_spread_int1 As System.Web.UI.WebControls.Label
        user_spread_int1 = e.Item.FindControl("user_spread_int")
        user_spread_int1.Text = ubb.scalar("select count(*) from wn_user_spread where s_uid=" & e.Item.DataItem("user_id"))
        ' The goods count is filled only when the parrot_usergoods setting in red_parrot.xml is
        ' the text "True".
        If ubb.xml_tables("red_parrot.xml", "parrot_usergoods") = "True" Then
            user_goods_int1 = e.Item.FindControl("user_goods_int")
            user_goods_int1.Text = ubb.scalar("select count(*) from wn_goods where g_user_id='" & e.Item.DataItem("user_id") & "'and g_effective='有效'")
        End If
        image1 = e.Item.FindControl("user_notepad_img")
        ' Chooses img-25.GIF when the user has at least one wn_user_notepad row, otherwise
        ' img-24.GIF.
        If ubb.scalar("select count(*) from wn_user_notepad where user_notepad_uid=" & e.Item.DataItem("user_id")) > 0 Then
            image1.ImageUrl = "image/img-25.GIF"
        Else
            image1.ImageUrl = "image/img-24.GIF"
        End If
    End Sub
    Protected Sub select_user_button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles select_user_button.Click
        If select_user_name.Text <> "" Then
            ' Passes the search through the query string. Page_Load then checks the column name
            ' and escapes quotes in the search text.
            Response.Redirect("admin_user.aspx?select_user_item=" + select_user_item.Text + "&select_user_sing=" + Server.UrlEncode(select_user_name.Text))
        End If
    End Sub
    Protected Sub select_user_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles select_user_lei.SelectedIndexChanged
        ' Choosing the "-1" placeholder leaves the page as it is; any other category reloads the
        ' list filtered by that category.
        If select_user_lei.Text <> "-1" Then
            Response.Redirect("admin_user.aspx?select_user_lei=" + select_user_lei.Text)
        End If
    End Sub

End Class
