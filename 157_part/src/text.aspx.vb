' Manages the entries of one form, all kept in a single `form_from` text column of `wn_form`,
' where entries are separated by "|" and each entry's five fields by ",". The add and edit buttons
' and the query-string commands in `Page_Load` (delete, edit, move up) each read that string,
' change it, write it back, and redirect to the form's list page. Each statement embeds its form
' id through `safe_form_id` and passes its text through `sql_text`. `form_replace_text` turns an
' entry's type word into preview HTML.
Imports System.Web.UI

Partial Public Class parrot_admin_form_text
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Shared helper for every query-string read, database call and field conversion on this page.
    ''' </summary>
    Public ubb As New functionubb

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property


    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Parses `admin_form_id` as a Long so only digits reach the SQL. For example, "007" gives "7",
    ''' and "12abc" or a missing value gives "0".
    ''' </summary>
    Private Function safe_form_id() As String
        Dim id As Long
        If Long.TryParse(CStr(ubb.query_string("admin_form_id")), id) Then
            Return id.ToString()
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Doubles each single quote so text can sit inside a quoted SQL literal. For example, O'Neil
    ''' becomes O''Neil; Nothing is returned unchanged.
    ''' </summary>
    Private Function sql_text(ByVal s As String) As String
        If s Is Nothing Then Return s
        Return s.Replace("'", "''")
    End Function

    '表单表样生成
    Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal values As String) As String
        Dim Rs, Cc, xx, x As [String], ers() As String
        ' Options are separated by ";". For example, "red;blue" gives two entries.
        ers = values.Split(";"c)
        Rs = a
        Cc = "文本单行"
        ' Each control's width and height come from `w` and `h` in pixels. The three text types
        ' are replaced wherever they appear inside `a`.
        a = Rs.Replace(Cc, "<input type=""text"" style=""WIDTH:" + w + "px; HEIGHT:" + h + "px"" class=""text_autox22_cccccc""/>")
        Rs = a
        Cc = "文本多行"
        a = Rs.Replace(Cc, "<textarea style=""WIDTH:" + w + "px; HEIGHT:" + h + "px"" class=""text_autox22_cccccc""></textarea>")
        Rs = a
        Cc = "文本密码"
        a = Rs.Replace(Cc, "<input type=""password"" style=""WIDTH:" + w + "px; HEIGHT:" + h + "px"" class=""text_autox22_cccccc""/>")
        ' The dropdown, radio and checkbox types are handled only when `a` is exactly the type
        ' word. Each produces one option or input per `;`-separated value.
        If a = "拉下菜单" Then
            a = a.Replace("拉下菜单", "<select>")
            For i As Integer = 0 To ers.Length - 1
                a = a & "<option>" & ers(i) & "</option>"
            Next
            a = a & "</select>"
        End If
        If a = "单选菜单" Then
            x = ""
            For i As Integer = 0 To ers.Length - 1
                x = x & "<input type=""radio"">" & ers(i) & "  "
            Next
            a = a.Replace("单选菜单", x)
        End If
        If a = "多选菜单" Then
            xx = ""
            For i As Integer = 0 To ers.Length - 1
                xx = xx & "<input type=""checkbox"">" & ers(i) & "  "
            Next
            a = a.Replace("多选菜单", xx)
        End If

        Return a
    End Function


    '表单表样生成 结束
    Protected Sub add_form_form_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_form_form_ok.Click
        ' Adding is refused while any `wn_form_text` row refers to this form id. `Response.End`
        ' stops the request after the alert script.
        If ubb.scalar("select count(*) from wn_form_text where form_text_uid=" & safe_form_id()) > 0 Then
            Response.Write("<script>alert('添加表单项失败，请确认在此表单项下没有存在表');history.back();</script>")
            Response.End()
        ElseIf add_form_form_1.Text = "" Or add_form_form_3.Text = "" Or add_form_form_4.Text = "" Then
            Response.Write("<script>alert('添加新项失败！有必填项未填，请修正后重试');history.back();</script>")
            Response.End()
        Else


            Dim adfff5 As String
            adfff5 = add_form_form_5.Text
            ' "|" and "," separate entries and fields in the stored string, so both become ";" in
            ' the option list. For example, "a,b|c" becomes "a;b;c".
            adfff5 = adfff5.Replace("|", ";")
            adfff5 = adfff5.Replace(",", ";")

            Dim bb1 As String = ""
            ' The leading "|" separator is added only when the stored string is already non-empty,
            ' so the first entry has none.
            If ubb.tables("select form_from from wn_form where form_id=" & safe_form_id()).rows(0).item("form_from") = "" Then
                bb1 = ubb.nbb(add_form_form_1.Text) & "," & add_form_form_2.Text & "," & add_form_form_3.Text & "," & add_form_form_4.Text & "," & adfff5
            Else
                bb1 = "|" & ubb.nbb(add_form_form_1.Text) & "," & add_form_form_2.Text & "," & add_form_form_3.Text & "," & add_form_form_4.Text & "," & adfff5
            End If

            ' Appends in SQL (`form_from + '...'`) instead of rewriting the whole column.
            ubb.sql_execute("update wn_form set form_from=form_from+'" & sql_text(bb1) & "' where form_id=" & safe_form_id())

            Response.Redirect("admin_form_text.aspx?admin_form_id=" & ubb.query_string("admin_form_id"))
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs before any query-string command is handled.
        ubb.cms_anquan()


        '表单项内容，删除操作
        If ubb.query_string("form_text_delete") = "True" And ubb.query_string("form_text") <> "" Then
            '判断是否存在子节点
            If ubb.scalar("select count(*) from wn_form_text where form_text_uid=" & safe_form_id()) > 0 Then
                Response.Write("<script>alert('删除表单项失败，请确认在此表单项下没有存在表');history.back();</script>")
                Response.End()
            Else
                Dim cz1 As String = ubb.tables("select form_from from wn_form where form_id=" & safe_form_id()).rows(0).item("form_from")
                ' Order matters here. Removing "|entry" first takes a middle or last entry
                ' together with its separator, "entry|" then covers the first entry, and the bare
                ' replace covers a lone entry. For example, deleting B from "A|B|C" gives "A|C".
                cz1 = cz1.Replace("|" & Server.UrlDecode(ubb.query_string("form_text")), "")
                cz1 = cz1.Replace(Server.UrlDecode(ubb.query_string("form_text")) & "|", "")
                cz1 = cz1.Replace(Server.UrlDecode(ubb.query_string("form_text")), "")
                ' Collapses any double separator left after the replacements.
                cz1 = cz1.Replace("||", "|")

                ubb.sql_execute("update wn_form set form_from='" & sql_text(cz1) & "' where form_id=" & safe_form_id())

                Response.Redirect("admin_form_text.aspx?admin_form_id=" & ubb.query_string("admin_form_id"))
            End If
        End If


        '表单项内容，修改操作
        If ubb.query_string("form_text_update") = "True" And ubb.query_string("form_text") <> "" Then
            '没有回发的时候，读取数据
            If Not Page.IsPostBack Then
                ' The entry must split into at least five comma-separated parts, or the index
                ' lookups throw. Values are loaded only on first display so posted edits are not
                ' overwritten.
                Dim st() As String = Server.UrlDecode(ubb.query_string("form_text")).Split(","c)
                add_form_form_1.Text = CStr(ubb.fnbb(st(0)))
                add_form_form_2.Text = st(1)
                add_form_form_3.Text = st(2)
                add_form_form_4.Text = st(3)
                add_form_form_5.Text = st(4)
                add_form_form_up.Visible = True
                add_form_form_ok.Visible = False
            End If
        Else
            ' Outside edit mode, only the add button is shown.
            add_form_form_up.Visible = False
            add_form_form_ok.Visible = True
        End If


        '上移操作
        If ubb.query_string("form_text_orderup") = "True" And ubb.query_string("form_text") <> "" Then
            Dim fd2 As String = ubb.tables("select form_from from wn_form where form_id=" & safe_form_id()).rows(0).item("form_from")
            ' `form_text` holds two entry strings joined by "‖". Every occurrence of the first is
            ' replaced with the second in the stored string.
            Dim fd_uid() As String = ubb.query_string("form_text").Split("‖"c)
            fd2 = fd2.Replace(fd_uid(0), fd_uid(1))

            ubb.sql_execute("update wn_form set form_from='" & sql_text(fd2) & "' where form_id=" & safe_form_id())

            Response.Redirect("admin_form_text.aspx?admin_form_id=" & ubb.query_string("admin_form_id"))
        End If
    End Sub

    Protected Sub add_form_form_up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_form_form_up.Click
        If add_form_form_1.Text = "" Or add_form_form_3.Text = "" Or add_form_form_4.Text = "" Then
            Response.Write("<script>alert('修改失败！有必填项未填，请修正后重试');history.back();</script>")
            Response.End()
        Else

            Dim bb1 As String = ubb.tables("select form_from from wn_form where form_id=" & safe_form_id()).rows(0).item("form_from")
            ' Replaces the original entry text, taken from the query string, with the rebuilt
            ' five-field entry. The entry keeps its position in the string.
            bb1 = bb1.Replace(Server.UrlDecode(ubb.query_string("form_text")), ubb.nbb(add_form_form_1.Text) & "," & add_form_form_2.Text & "," & add_form_form_3.Text & "," & add_form_form_4.Text & "," & add_form_form_5.Text)
            ubb.sql_execute("update wn_form set form_from='" & sql_text(bb1) & "' where form_id=" & safe_form_id())
            Response.Redirect("admin_form_text.aspx?admin_form_id=" & ubb.query_string("admin_form_id"))

        End If
    End Sub
End Class
