Imports System.Data
Imports System.Data.SqlClient
Partial Class parrot_admin_Customer_auto
    Inherits System.Web.UI.Page

    Public ubb As New functionubb
    Dim sql_commandtext As String
    ''' <summary>
    ''' Before saving, &lt;p&gt; and &lt;/p&gt; are stripped from the reply text, and both fields
    ''' pass through ubb.nbb before being placed in the SQL string.
    ''' </summary>
    Protected Sub add_auto_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_auto_ok.Click
        If (add_auto_key.Text = "") Or (add_auto_txt.Text = "") Then
            add_auto_ts.Text = "添加记录失败！检索关键字与关键字对应回复不能为空。"
        Else
            ubb.sql_execute("insert into wn_Customer_auto(auto_key,auto_txt)values('" & ubb.nbb(add_auto_key.Text) & "','" & ubb.nbb(add_auto_txt.Text.Replace("<p>", "").Replace("</p>", "")) & "')")
            add_auto_ts.Text = "添加记录成功。"
        End If
        ' Page_Load already ran before this click event, so calling it again rebinds the grid and
        ' the pager after the insert.
        Page_Load(sender, e)
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.query_string("up_auto") = "True" Then
            ' The record is loaded only on the first request, so on a postback the text boxes keep
            ' the user's edits for up_auto_ok_Click to save.
            If Not Page.IsPostBack Then
                Dim dt As DataTable = ubb.tables("select auto_key,auto_txt from wn_customer_auto where auto_id=" & CLng(Val(ubb.query_string("auto_id"))))
                Me.add_auto_key.Text = dt.Rows(0).Item("auto_key")
                Me.add_auto_txt.Text = dt.Rows(0).Item("auto_txt")
                ' In edit mode only the update button is active.
                add_auto_ok.Enabled = False
                up_auto_ok.Enabled = True
            End If
        End If


        Dim keys_bt As String
        Dim cxtj As String = ""
        Dim pagedesc As String
        Dim px_zd As String = "auto_id,auto_key,auto_time"
        pagedesc = "order by auto_id desc"
        ' The pz_bt value of the first wn_pz row is the page size.
        keys_bt = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")

        Dim page_ye As String = ubb.query_string("page_ye")
        ' Val turns a non-numeric page value such as "abc" into "0", and "3x" into "3".
        If page_ye <> "" Then page_ye = CLng(Val(page_ye)).ToString()
        data_auto.DataSource = ubb.tables(ubb.sql_page(keys_bt, px_zd, "wn_Customer_auto", "auto_id", page_ye, cxtj, pagedesc, 1))
        data_auto.DataBind()
        Dim articlecount As Integer = ubb.scalar("select count(*) from wn_Customer_auto where auto_id>0" & cxtj)
        ' This is ceiling division for the page count: 25 records with a page size of 10 give
        ' (25+9)\10 = 3 pages.
        web_page.Text = ubb.web_page(articlecount, (articlecount + keys_bt - 1) \ keys_bt)
    End Sub
    Protected Sub up_auto_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_auto_ok.Click
        If (add_auto_key.Text = "") Or (add_auto_txt.Text = "") Then
            add_auto_ts.Text = "添加记录失败！检索关键字与关键字对应回复不能为空。"
        Else
            ' The row is chosen by the auto_id query value; a non-numeric id becomes 0.
            ubb.sql_execute("update wn_Customer_auto set auto_key='" & ubb.nbb(add_auto_key.Text) & "',auto_txt='" & ubb.nbb(add_auto_txt.Text.Replace("<p>", "").Replace("</p>", "")) & "' where auto_id=" & CLng(Val(ubb.query_string("auto_id"))))
            add_auto_ts.Text = "修改记录成功。"
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub delete_auto_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles delete_auto_ok.Click
        If Request.Form("auto_id") <> "" Then
            sql_commandtext = ""
            ' The posted auto_id list is comma-separated, and each id becomes its own delete
            ' statement, with statements joined by ▓.
            For i As Integer = 0 To Request.Form("auto_id").Split(",").Length - 1
                sql_commandtext += "▓delete from wn_Customer_auto where auto_id=" & CLng(Val(Request.Form("auto_id").Split(",")(i)))
            Next
            ' Remove(0,1) drops the leading ▓, so ids "4,7" yield "delete…=4▓delete…=7".
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
End Class
