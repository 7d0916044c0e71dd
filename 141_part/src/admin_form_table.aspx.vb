' Lists the wn_form_text entries of one form a page at a time and deletes checked entries in bulk.
' Page_Load reads form_id and page_ye from the query string, has ubb build the paged query, binds
' the repeater and renders page links from a row count. The delete click runs one delete per
' posted id, then reloads the same form's list.
Imports Microsoft.VisualBasic

Partial Class parrot_admin_form_table
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public ubb As New functionubb
    Dim sql_commandtext As String

    '控制字符数
    Public Function congrol_textcount(ByVal str As String) As String
        ' Keeps the first 100 characters, so a 150-character string comes back at 100 and a
        ' shorter one unchanged.
        If str.Length > 100 Then
            str = str.Remove(100, str.Length - 100)
        End If
        Return str
    End Function
    '控制字符数

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ubb.cms_anquan()

        Dim sql, sql_data, sql_sort, select_sort, sql_select, page_size As String

        sql_data = "form_text_id,form_tex_shijian,form_text_uid,form_text_text"
        Dim form_id As Long
        ' A non-numeric form_id leaves 0, so only a number reaches the SQL.
        Long.TryParse(ubb.query_string("form_id"), form_id)
        sql_sort = "and form_text_uid=" + CStr(form_id) + ""
        select_sort = "order by form_text_id desc"

        page_size = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")

        sql = ubb.sql_page(page_size, sql_data, "wn_form_text", "form_text_id", ubb.query_string("page_ye"), sql_sort, select_sort, 1)
        sql_select = "select count(*) from wn_form_text where form_text_id>0" + sql_sort

        form_repeater.DataSource = ubb.tables(sql)
        form_repeater.DataBind()

        '读取记录总数动态分页计算
        Dim int_record, int_page_count As Integer

        int_record = ubb.scalar(sql_select)
        ' Rounds up, so 25 records at page size 10 gives (25+9)\10 = 3 pages.
        int_page_count = (int_record + page_size - 1) \ page_size

        web_page.Text = ubb.web_page(int_record, int_page_count)
        '读取记录总数动态分页计算

    End Sub

    Protected Sub form_quantity_delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles form_quantity_delete.Click

        If Request.Form.Item("formspl_int_id") <> "" Then

            sql_commandtext = ""

            For l As Integer = 0 To Request.Form.Item("formspl_int_id").Split(",").Length - 1

                Dim form_text_id As Long
                Long.TryParse(Request.Form.Item("formspl_int_id").Split(",")(l), form_text_id)
                ' Each statement is prefixed with ▓ as a separator, and the leading one is dropped
                ' before running.
                sql_commandtext = sql_commandtext & "▓delete from wn_form_text where form_text_id=" & form_text_id

            Next

            ubb.sql_execute(sql_commandtext.Remove(0, 1))

        End If

        Response.Redirect("admin_form_table.aspx?form_id=" & ubb.query_string("form_id"))

    End Sub

End Class
