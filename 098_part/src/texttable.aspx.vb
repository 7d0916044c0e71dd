' Lists forum posts on an admin page one page at a time, optionally limited to one board, and
' applies bulk actions to posts whose ids arrive as the comma-separated bbs_int_id form field.
' Page_Load works only when both flags read from red_parrot.xml equal "True". It fills the board
' dropdown on the first request, then binds one page of posts and the pager text. Each button
' handler builds a batch of SQL statements joined by ▓, runs it through ubb, then calls Page_Load
' again so the list reflects the change, because the normal load already ran before the click
' event.
Imports System.Data
Partial Class parrot_admin_bbs_texttable
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    ''' <summary>
    ''' Shared by all handlers and reset to empty at the start of each one.
    ''' </summary>
    Dim sql_commandtext As String
    Dim bbs_lei_tb As DataTable
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.xml_tables("red_parrot.xml", "parrot_user") = "True" AndAlso ubb.xml_tables("red_parrot.xml", "parrot_bbs") = "True" Then
            Try
                bbs_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量文章删除操作')) {return false;}")
                ' Queried on every request, but bound to the dropdown only on the first one.
                bbs_lei_tb = ubb.tables("select bbs_lei_name,bbs_lei_id from wn_bbs_lei")
                If Not IsPostBack Then
                    bbs_lei.DataSource = bbs_lei_tb
                    bbs_lei.DataTextField = "bbs_lei_name"
                    bbs_lei.DataValueField = "bbs_lei_id"
                    bbs_lei.DataBind()
                    ' Placeholder with value "False", disabled so it cannot be chosen.
                    bbs_lei.Items.Insert(0, New ListItem("请选择显示主题的板块", "False"))
                    bbs_lei.Items(0).Attributes.Add("disabled", "disabled")
                End If
                Dim pagesize As String, itable As Integer
                Dim strshow As String, strtable As String, strwhere As String, strorder As String
                strtable = "wn_bbs_text"
                strshow = "bbs_text_id,bbs_text_title,bbs_text_user_uid,bbs_text_time,bbs_text_top,bbs_text_essence"
                strwhere = ""
                strorder = "order by bbs_text_id desc"
                ' Page size comes from the first row of wn_pz and is kept as a string.
                pagesize = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
                ' With no select_lei, every post with a positive board id is shown. Otherwise Val
                ' makes the value numeric, so "7x" gives 7 and "abc" gives 0.
                If ubb.query_string("select_lei") = "" Then
                    strwhere = "and bbs_text_lei_uid > 0"
                Else
                    strwhere = "and bbs_text_lei_uid=" & CLng(Val(ubb.query_string("select_lei")))
                End If
                bbs_Repeater.DataSource = ubb.tables(ubb.sql_page(pagesize, strshow, strtable, "bbs_text_id", ubb.query_string("page_ye"), strwhere, strorder, 1))
                bbs_Repeater.DataBind()
                ' strwhere begins with "and", so it appends to this WHERE clause and the count
                ' uses the same filter as the list.
                itable = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_id>0" & strwhere)
                ' Page count rounds up: 45 posts with a page size of 20 gives (45+19)\20 = 3.
                web_page.Text = ubb.web_page(itable, (itable + pagesize - 1) \ pagesize)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Protected Sub bbs_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbs_quantity_delete.Click
        If Request.Form("bbs_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("bbs_int_id").Split(",").Length - 1
                ' For each id, its replies are deleted before the post itself. Each id passes
                ' through CLng(Val()), so only numbers reach the SQL.
                sql_commandtext &= "▓delete from wn_bbs_reply where bbs_reply_text_id=" & CLng(Val(Request.Form("bbs_int_id").Split(",")(i)))
                sql_commandtext &= "▓delete from wn_bbs_text where bbs_text_id=" & CLng(Val(Request.Form("bbs_int_id").Split(",")(i)))
            Next
            ' Remove(0,1) drops the ▓ that was placed before the first statement.
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        ' Runs the load again so the repeater and pager show the rows after the deletion.
        Page_Load(sender, e)
    End Sub
    Protected Sub bbs_quantity_top_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbs_quantity_top.Click
        If Request.Form("bbs_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("bbs_int_id").Split(",").Length - 1
                ' Flags are stored as the strings 'True'/'False'; the qxtop handler writes 'False'
                ' back.
                sql_commandtext &= "▓update wn_bbs_text set bbs_text_top='True' where bbs_text_id=" & CLng(Val(Request.Form("bbs_int_id").Split(",")(i)))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub bbs_quantity_qxtop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbs_quantity_qxtop.Click
        If Request.Form("bbs_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("bbs_int_id").Split(",").Length - 1
                sql_commandtext &= "▓update wn_bbs_text set bbs_text_top='False' where bbs_text_id=" & CLng(Val(Request.Form("bbs_int_id").Split(",")(i)))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub bbs_quantity_essence_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbs_quantity_essence.Click
        If Request.Form("bbs_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("bbs_int_id").Split(",").Length - 1
                ' Mirrors the top handler but sets the essence flag; the qxessence handler clears
                ' it.
                sql_commandtext &= "▓update wn_bbs_text set bbs_text_essence='True' where bbs_text_id=" & CLng(Val(Request.Form("bbs_int_id").Split(",")(i)))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub bbs_quantity_qxessence_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbs_quantity_qxessence.Click
        If Request.Form("bbs_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("bbs_int_id").Split(",").Length - 1
                sql_commandtext &= "▓update wn_bbs_text set bbs_text_essence='False' where bbs_text_id=" & CLng(Val(Request.Form("bbs_int_id").Split(",")(i)))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
End Class
