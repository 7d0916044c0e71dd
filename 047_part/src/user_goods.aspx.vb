' Admin page that lists rows of wn_goods, either the unassigned pool or one user's goods, and lets
' the operator change their status, assign or unassign them, and copy them. Every listing goes
' through repeater_tb, which rewrites the owner and image columns into HTML before binding the
' repeater. The action handlers read the checked ids from the posted checkbox_id field and recheck
' each row's current state. They collect the resulting statements in sql_commandtext as one
' '▓'-prefixed batch for ubb.sql_execute, then redraw the list, mostly through
' select_button_ok_Click so the active filters carry over.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.HttpContext
Partial Class parrot_admin_user_goods
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    ''' <summary>
    ''' Batch buffer shared by the action handlers; each one resets it to "" before appending
    ''' statements.
    ''' </summary>
    Dim sql_commandtext As String

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil; Nothing becomes "" through the &amp; "" concatenation.
    ''' </summary>
    Private Function sql_text(ByVal value As Object) As String
        Return CStr(value & "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Val reads only the leading number, so " 12x" gives "12" and a non-numeric value gives "0",
    ''' which matches no g_id.
    ''' </summary>
    Private Function sql_id(ByVal value As Object) As String
        Return CStr(Val(value & ""))
    End Function

    ''' <summary>
    ''' Loads the rows, replaces display columns in the DataTable itself (the database is
    ''' untouched), then binds the result to repeater_admin_goods.
    ''' </summary>
    Public Sub repeater_tb(ByVal select_sql As String)
        Dim table As DataTable = ubb.tables(select_sql)
        For i As Integer = 0 To table.Rows.Count - 1
            Dim row As DataRow = table.Rows(i)
            ' Assigned goods get the owner's user_uid, HTML-encoded, plus the raw id; the lookup
            ' reads Rows(0), so it throws if the id has no wn_user row.
            If row("g_user_id") <> "未发放" Then
                row("g_user_id") = Server.HtmlEncode(ubb.tables("select user_uid from wn_user where user_id=" & sql_id(row("g_user_id"))).Rows(0).Item("user_uid") & "") & " <span class=lanse12>[ID:" & row("g_user_id") & "]</span>"
            End If

            ' Each non-valid status stacks its overlay image over the goods image; a status
            ' outside these four leaves g_img_url as the stored URL.
            Select Case row("g_effective")
                Case "已使用"
                    row("g_img_url") = "<img src=""image/img-19.GIF"" width=""220"" height=""110"" class=""redparrot""/><img src=""" & row("g_img_url") & """ width=""220"" height=""110"" border=""0""/>"
                Case "已过期"
                    row("g_img_url") = "<img src=""image/img-20.GIF"" width=""220"" height=""110"" class=""redparrot""/><img src=""" & row("g_img_url") & """ width=""220"" height=""110"" border=""0""/>"
                Case "无效"
                    row("g_img_url") = "<img src=""image/img-21.GIF"" width=""220"" height=""110"" class=""redparrot""/><img src=""" & row("g_img_url") & """ width=""220"" height=""110"" border=""0""/>"
                Case "有效"
                    row("g_img_url") = "<img src=""" & row("g_img_url") & """ width=""220"" height=""110"" border=""0""/>"
            End Select
        Next
        repeater_admin_goods.DataSource = table
        repeater_admin_goods.DataBind()
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Called on every request, postbacks included, before any query runs.
        ubb.cms_anquan()

        If IsPostBack = False Then

            ' system_goods_obj=True selects the unassigned pool; any other value lists the valid
            ' goods of the query-string user_id.
            If ubb.query_string("system_goods_obj") = "True" Then
                repeater_tb("select * from wn_goods where g_user_id='未发放' and g_effective='有效' order by g_id asc")
            Else
                repeater_tb("select * from wn_goods where g_user_id='" & sql_text(ubb.query_string("user_id")) & "' and g_effective='有效' order by g_id asc")
            End If

        End If
    End Sub

    Protected Sub g_site_false_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_site_false.Click
        ' Checkboxes sharing the name checkbox_id post their values comma-separated, e.g. "4,9";
        ' nothing checked skips straight to the refresh.
        If Request.Form("checkbox_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("checkbox_id").Split(",").Length - 1
                ' Only rows currently '有效' are switched, so reposting the same ids queues no
                ' statement for rows already changed.
                If ubb.scalar("select count(*) from wn_goods where g_effective='有效' and g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))) > 0 Then
                    sql_commandtext = sql_commandtext & "▓" & "update wn_goods set g_effective='无效' where g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))
                End If
            Next
            If sql_commandtext <> "" Then
                ' Remove(0, 1) strips the '▓' placed before the first statement.
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If
        ' Redraws using the current filter dropdowns and keyword.
        select_button_ok_Click(sender, e)
    End Sub

    Protected Sub g_site_true_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_site_true.Click
        If Request.Form("checkbox_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("checkbox_id").Split(",").Length - 1
                ' Mirror of g_site_false_Click: only '无效' rows are switched back to '有效'.
                If ubb.scalar("select count(*) from wn_goods where g_effective='无效' and g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))) > 0 Then
                    sql_commandtext = sql_commandtext & "▓" & "update wn_goods set g_effective='有效' where g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))
                End If
            Next
            If sql_commandtext <> "" Then
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If
        select_button_ok_Click(sender, e)
    End Sub


    Protected Sub select_button_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles select_button_ok.Click
        Dim sql As String = ""
        ' A dropdown or box still showing its placeholder text adds no condition; each chosen
        ' value appends an "and ..." clause.
        If select_g_site.Text <> "使用方式" Then
            sql = sql & "and g_site='" & sql_text(select_g_site.Text) & "' "
        End If
        If select_g_manner.Text <> "运算对象" Then
            sql = sql & "and g_manner='" & sql_text(select_g_manner.Text) & "' "
        End If
        If select_g_equation.Text <> "运算方式" Then
            sql = sql & "and g_equation='" & sql_text(select_g_equation.Text) & "' "
        End If
        If select_g_effective_time.Text <> "有效时间" Then
            sql = sql & "and g_effective_time='" & sql_text(select_g_effective_time.Text) & "' "
        End If
        If select_g_effective.Text <> "筛选状态" Then
            sql = sql & "and g_effective='" & sql_text(select_g_effective.Text) & "' "
        End If
        If select_string.Text <> "请输入筛选关键字..." Then
            sql = sql & "and g_name like '%" & sql_text(select_string.Text) & "%' "
        End If

        ' Always filters on the query-string user_id; with only g_site set to X this yields
        ' "...where g_user_id='5'and g_site='X'  order by g_id asc".
        repeater_tb("select * from wn_goods where g_user_id='" & sql_text(ubb.query_string("user_id")) & "'" & sql & " order by g_id asc")
    End Sub

    Protected Sub g_fuzhi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_fuzhi.Click

        If Request.Form("checkbox_id") <> "" Then
            Dim table As DataTable
            Dim out_g_time As String
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("checkbox_id").Split(",").Length - 1
                ' Only valid goods are copied; each copy takes one extra query to read the source
                ' row.
                If ubb.scalar("select count(*) from wn_goods where g_effective='有效' and g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))) > 0 Then

                    table = ubb.tables("select * from wn_goods where g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i)))
                    ' A copy of an assigned item gets the current time as its hand-out time, while
                    ' a copy of a pool item stays '未发放'.
                    If table.Rows.Item(0)("g_outuser_time") <> "未发放" Then
                        out_g_time = Now()
                    Else
                        out_g_time = "未发放"
                    End If

                    ' g_user_id is copied as well, so the duplicate belongs to the same holder;
                    ' g_effective and g_use_time are not listed, so the database supplies them.
                    sql_commandtext = sql_commandtext & "▓" & "insert into wn_goods(g_name,g_img_url,g_site,g_manner,g_equation,g_quantity,g_effective_time,g_user_id,g_outuser_time)values('" & _
                    sql_text(table.Rows(0)("g_name")) & "','" & sql_text(table.Rows(0)("g_img_url")) & "','" & _
                    sql_text(table.Rows(0)("g_site")) & "','" & sql_text(table.Rows(0)("g_manner")) & "','" & _
                    sql_text(table.Rows(0)("g_equation")) & "','" & sql_text(table.Rows(0)("g_quantity")) & "','" & sql_text(table.Rows(0)("g_effective_time")) & "','" & _
                    sql_text(table.Rows(0)("g_user_id")) & "','" & out_g_time & "')"
                End If
            Next
            If sql_commandtext <> "" Then
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If
        ' Redirects instead of rebinding, so Page_Load shows the same view again from the original
        ' query-string values.
        Response.Redirect("admin_user_goods.aspx?user_id=" & ubb.query_string("user_id") & "&system_goods_obj=" & ubb.query_string("system_goods_obj") & "")
    End Sub



    Protected Sub select_button_False_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles select_button_False.Click
        ' Lists all of the user's goods in any status, ignoring the filter controls.
        repeater_tb("select * from wn_goods where g_user_id='" & sql_text(ubb.query_string("user_id")) & "' order by g_id asc")
    End Sub

    Protected Sub goods_fafang_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles goods_fafang.Click
        If Request.Form("checkbox_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("checkbox_id").Split(",").Length - 1
                ' Assigns each checked id to the query-string user with the current time, with no
                ' status check.
                sql_commandtext = sql_commandtext & "▓" & "update wn_goods set g_user_id='" & sql_text(ubb.query_string("user_id")) & "',g_outuser_time='" & Now() & "' where g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i)) & ""
            Next
            ' No emptiness test is needed here because every checked id produced a statement.
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        ' Shows the pool again so further items can be handed out.
        repeater_tb("select * from wn_goods where g_user_id='未发放' and g_effective='有效' order by g_id asc")
    End Sub

    Protected Sub goods_fafang_false_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles goods_fafang_false.Click
        If Request.Form("checkbox_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("checkbox_id").Split(",").Length - 1
                ' Any status except '已使用' may be returned to the pool; both owner and hand-out
                ' time revert to '未发放'.
                If ubb.scalar("select count(*) from wn_goods where g_effective<>'已使用' and g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))) > 0 Then
                    sql_commandtext = sql_commandtext & "▓" & "update wn_goods set g_user_id='未发放',g_outuser_time='未发放' where g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))
                End If
            Next
            If sql_commandtext <> "" Then
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If
        select_button_ok_Click(sender, e)
    End Sub

    Protected Sub g_goods_use_True_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles g_goods_use_True.Click
        If Request.Form("checkbox_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("checkbox_id").Split(",").Length - 1
                ' Marks valid goods as used and stamps g_use_time, after which the status toggles
                ' above no longer match them.
                If ubb.scalar("select count(*) from wn_goods where g_effective='有效' and g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))) > 0 Then
                    sql_commandtext = sql_commandtext & "▓" & "update wn_goods set g_effective='已使用',g_use_time='" & Now() & "' where g_id=" & sql_id(Request.Form("checkbox_id").Split(",")(i))
                End If
            Next
            If sql_commandtext <> "" Then
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If
        select_button_ok_Click(sender, e)
    End Sub


End Class
