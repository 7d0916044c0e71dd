' Lists stored emails in pages for an admin view and bulk-deletes the ones that are ticked.
' Page_Load picks the sent or received rows from the "email" query value, binds one page of them
' and builds the pager. The delete handler runs before it rebinds the list.
Imports System
Imports System.Web
Partial Class parrot_admin_email
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Dim sql_commandtext As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim page_size As String, item As String, where As String, order_by As String
        item = "email_id,email_bt,email_your_name,email_my_name,email_shijian,email_verify"
        where = "" : order_by = "order by email_id desc"
        ' The page size comes from the first row of wn_pz, so that table must not be empty.
        page_size = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        If ubb.query_string("email") = "发件箱" Then
            ' Each filter begins with "and" so it can be appended after an existing condition.
            where = "and email_my_name='管理员' and email_name='True'"
        Else
            where = "and email_your_name='管理员' and email_name='False'"
        End If
        data_email_data.DataSource = ubb.tables(ubb.sql_page(page_size, item, "wn_email", "email_id", ubb.query_string("page_ye"), where, order_by, 1))
        data_email_data.DataBind()
        Dim length As Integer
        length = ubb.scalar("select count(*) from wn_email where email_id>0" & where)
        ' The page count rounds up: 45 rows with a page size of 20 give (45+19)\20 = 3 pages.
        web_page.Text = ubb.web_page(length, (length + page_size - 1) \ page_size)
    End Sub
    Protected Sub email_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles email_quantity_delete.Click
        If Request.Form("emails_int_id") <> "" Then
            sql_commandtext = ""
            ' The form value is a comma-separated list of ticked ids.
            For I As Integer = 0 To Request.Form("emails_int_id").Split(",").Length - 1 Step 1
                Dim email_id As Integer
                ' Entries that do not parse as integers are skipped, so only numeric ids reach the
                ' SQL.
                If Integer.TryParse(Request.Form("emails_int_id").Split(",")(I), email_id) Then
                    ' Each delete statement gets a leading ▓ separator.
                    sql_commandtext &= "▓delete from wn_email where email_id=" & email_id
                End If
            Next
            If sql_commandtext <> "" Then
                ' The first ▓ is removed so the string starts with a statement.
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If
        ' The list is bound again so the deleted rows drop out of the grid.
        Page_Load(sender, e)
    End Sub
End Class
