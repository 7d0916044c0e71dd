' Admin page that lists rows of the wn_new_caiji table and lets the user delete or duplicate the
' rows ticked in the form. Page_Load runs on every request: it first calls ubb.cms_anquan and then
' loads the list into new_caiji_tb. Both button handlers read the comma-separated new_caiji_id
' form value and keep only the parts that parse as integers. They build one "▓"-separated batch of
' SQL statements, pass it to ubb.sql_execute in a single call, and redirect back to the list.
Imports System.Data

Partial Class parrot_admin_news_gather_tables
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    Public new_caiji_tb As DataTable
    ''' <summary>
    ''' Batch buffer shared by both handlers; each handler resets it before appending, and every
    ''' statement is prefixed with "▓".
    ''' </summary>
    Dim sql_commandtext As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ASP.NET runs Page_Load before any click handler, so this call happens before either
        ' batch action.
        ubb.cms_anquan()

        ' When the confirm dialog returns false, the button's postback is stopped, so a cancelled
        ' delete never reaches the server.
        gg_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文章采集规则删除操作')) {return false;}")

        new_caiji_tb = ubb.tables("select new_caiji_id,new_caiji_name,new_caiji_com,new_caiji_charset,new_caiji_shijian from wn_new_caiji order by new_caiji_id asc")
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a '...' SQL literal; Convert.ToString turns
    ''' Nothing or DBNull into an empty string, so null columns are copied as empty text.
    ''' </summary>
    Private Function sql_text(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Protected Sub gg_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gg_quantity_delete.Click
        If Request.Form("new_caiji_id") <> "" Then
            sql_commandtext = ""

            Dim j As Integer, new_caiji_id As Integer
            ' For "3,abc,7" the split yields three parts; "abc" fails TryParse and is skipped,
            ' which gives "▓delete ...=3▓delete ...=7".
            For j = 0 To Request.Form("new_caiji_id").Split(",").Length - 1
                If Integer.TryParse(Request.Form("new_caiji_id").Split(",")(j), new_caiji_id) Then
                    sql_commandtext += "▓delete from wn_new_caiji where new_caiji_id=" & new_caiji_id
                End If
            Next

            If sql_commandtext <> "" Then
                ' Remove(0, 1) drops the leading "▓" so the batch starts with the first statement.
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If

        ' The redirect runs even when nothing was selected, reloading the list in a fresh request.
        Response.Redirect("admin_news_gather_tables.aspx")
    End Sub

    Protected Sub gather_copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gather_copy.Click
        If Request.Form("new_caiji_id") <> "" Then
            sql_commandtext = ""

            Dim bz As DataTable, j As Integer, new_caiji_id As Integer
            For j = 0 To Request.Form("new_caiji_id").Split(",").Length - 1
                If Integer.TryParse(Request.Form("new_caiji_id").Split(",")(j), new_caiji_id) Then
                    ' Reads the source row by the parsed id; Rows(0) assumes that id still has a
                    ' row.
                    bz = ubb.tables("select * from wn_new_caiji where new_caiji_id=" & new_caiji_id)

                    ' new_caiji_id is absent from the column list, so the copy does not reuse the
                    ' source id; every other listed column is inserted as quoted text.
                    sql_commandtext += "▓insert into wn_new_caiji(new_caiji_name,new_caiji_flei,new_caiji_zlei,new_caiji_paihang,new_caiji_Author,new_caiji_verify,new_caiji_pl,new_caiji_charset,new_caiji_com,new_caiji_newtablesurl,new_caiji_newtablestop,new_caiji_newtablesfoot,new_caiji_newtexturl,new_caiji_newbttop,new_caiji_newbtfoot,new_caiji_newnrtop,new_caiji_newnrfoot,new_caiji_newnrold,new_caiji_newnrnew,new_caiji_newnrdelete,new_caiji_addstringtop,new_caiji_addstringfoot,new_caiji_newscreate)" & "values('" & sql_text(bz.Rows(0)("new_caiji_name")) & "','" & sql_text(bz.Rows(0)("new_caiji_flei")) & "','" & sql_text(bz.Rows(0)("new_caiji_zlei")) & "','" & sql_text(bz.Rows(0)("new_caiji_paihang")) & "','" & sql_text(bz.Rows(0)("new_caiji_Author")) & "','" & sql_text(bz.Rows(0)("new_caiji_verify")) & "','" & sql_text(bz.Rows(0)("new_caiji_pl")) & "','" & sql_text(bz.Rows(0)("new_caiji_charset")) & "','" & sql_text(bz.Rows(0)("new_caiji_com")) & "','" & sql_text(bz.Rows(0)("new_caiji_newtablesurl")) & "','" & sql_text(bz.Rows(0)("new_caiji_newtablestop")) & "','" & sql_text(bz.Rows(0)("new_caiji_newtablesfoot")) & "','" & sql_text(bz.Rows(0)("new_caiji_newtexturl")) & "','" & sql_text(bz.Rows(0)("new_caiji_newbttop")) & "','" & sql_text(bz.Rows(0)("new_caiji_newbtfoot")) & "','" & sql_text(bz.Rows(0)("new_caiji_newnrtop")) & "','" & sql_text(bz.Rows(0)("new_caiji_newnrfoot")) & "','" & sql_text(bz.Rows(0)("new_caiji_newnrold")) & "','" & sql_text(bz.Rows(0)("new_caiji_newnrnew")) & "','" & sql_text(bz.Rows(0)("new_caiji_newnrdelete")) & "','" & sql_text(bz.Rows(0)("new_caiji_addstringtop")) & "','" & sql_text(bz.Rows(0)("new_caiji_addstringfoot")) & "','" & sql_text(bz.Rows(0)("new_caiji_newscreate")) & "')"
                End If
            Next

            If sql_commandtext <> "" Then
                ubb.sql_execute(sql_commandtext.Remove(0, 1))
            End If
        End If

        Response.Redirect("admin_news_gather_tables.aspx")
    End Sub
End Class
