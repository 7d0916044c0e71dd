' Admin page that lists, adds, renames and deletes form records. Page_Load runs the security
' check, loads every form into form_tb, then acts on query-string flags: form_delete removes the
' form and its text rows and redirects, while form_up switches the page into rename mode. Both
' click handlers write to wn_form and rerun Page_Load.
Partial Public Class parrot_admin_form
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public form_tb As Data.DataTable
    Private sql_commandtext As String
    Protected Sub add_form_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_form_ok.Click
        If add_form_name.Text = "" Then
            add_form_ts.Text = "表单名不能为空，请修正后重试"
        Else
            ubb.sql_execute("insert into wn_form(form_name,form_from)values('" & ubb.nbb(add_form_name.Text) & "','')")
            ' Rerunning Page_Load reloads form_tb so the new form appears in this response.
            Page_Load(sender, e)
        End If
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '系统安全检测
        ubb.cms_anquan()

        form_tb = ubb.tables("select form_id,form_name from wn_form")

        If ubb.query_string("form_delete") = "True" And ubb.query_string("form_id") <> "" Then
            sql_commandtext = "delete from wn_form where form_id=" & safe_form_id()
            ' The form's text rows, keyed by form_text_uid, are deleted with it.
            sql_commandtext = sql_commandtext + "▓" + "delete from wn_form_text where form_text_uid=" & safe_form_id()
            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_form.aspx")
        End If
        If ubb.query_string("form_up") = "True" And ubb.query_string("form_id") <> "" Then
            ' Prefill only on first load, because Page_Load runs before click handlers and would
            ' overwrite the edited name before add_form_up_Click reads it.
            If Not IsPostBack Then
                add_form_name.Text = ubb.fnbb(ubb.tables("select form_name from wn_form where form_id=" & safe_form_id()).rows(0).item("form_name"))
                add_form_ok.Visible = False
                add_form_up.Visible = True
            End If
        Else
            add_form_ok.Visible = True
            add_form_up.Visible = False
        End If
    End Sub

    Protected Sub add_form_up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_form_up.Click
        If add_form_name.Text = "" Then
            add_form_ts.Text = "表单名不能为空，请修正后重试"
        Else
            ubb.sql_execute("update wn_form set form_name='" & ubb.nbb(add_form_name.Text) & "' where form_id=" & safe_form_id())
            Page_Load(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' A missing or non-numeric form_id gives 0, so "12abc" becomes "0" and only an integer reaches
    ''' the SQL text.
    ''' </summary>
    Private Function safe_form_id() As String
        Dim id As Integer
        Integer.TryParse(ubb.query_string("form_id"), id)
        Return id.ToString()
    End Function
End Class
