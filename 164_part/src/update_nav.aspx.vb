Imports System.Web
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class b2b_parrot_admin_update_nav
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Helper instance shared by both handlers for query strings, settings lookups and database
    ''' calls.
    ''' </summary>
    Public ubb As New functionubb

    ''' <summary>
    ''' Returns the navid query value only when it parses as an integer, otherwise "0", so "7" gives
    ''' "7" and "12abc" gives "0"; every where clause below takes its id from here.
    ''' </summary>
    Private Function nav_id() As String
        Dim id As Integer
        If Integer.TryParse(ubb.query_string("navid"), id) Then
            Return id.ToString()
        End If
        Return "0"
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call ubb.cms_anquan()
        ' The form is filled only on first load and only when the parrot_updatenav setting reads
        ' "True"; skipping postbacks keeps the user's edits.
        If ubb.xml_tables("red_parrot.xml", "parrot_updatenav") = "True" And Not IsPostBack Then
            Dim dt As New DataTable
            dt = ubb.tables("select n_bt,n_id from wn_nav where n_fid=0 order by n_px asc")
            ' Counts rows whose n_fid is this id: an entry that already has children gets no
            ' parent selector, so it cannot be moved.
            If ubb.scalar("select count(*) from wn_nav where n_fid=" & nav_id()) > 0 Then
                n_fid_string.Visible = False
                n_fid.Visible = False
            Else
                n_fid_string.Visible = True
                n_fid_string.Text = "</td></tr><tr><td height=30 align=right class=wuse12><p class=lanse12>隶属：</p></td><td class=hongse12>"
                n_fid.Visible = True
                n_fid.DataSource = dt
                n_fid.DataTextField = "n_bt"
                n_fid.DataValueField = "n_id"
                n_fid.DataBind()
                ' These are inserted after DataBind so they sit above the bound top-level entries:
                ' "-1" keeps the current parent and "0" makes the entry top level.
                n_fid.Items.Insert(0, New ListItem("不修改隶属", "-1"))
                n_fid.Items.Insert(1, New ListItem("作为一级分类", "0"))
            End If
            ' Each field is read by its own query on the same row; if no row has this id, Rows(0)
            ' throws.
            n_bt.Text = ubb.fnbb(ubb.tables("select n_bt from wn_nav where n_id=" & nav_id()).rows(0).item("n_bt"))
            n_url.Text = ubb.fnbb(ubb.tables("select n_url from wn_nav where n_id=" & nav_id()).rows(0).item("n_url"))
            n_px.Text = ubb.tables("select n_px from wn_nav where n_id=" & nav_id()).rows(0).item("n_px")
            n_sm.Text = ubb.fnbb(ubb.tables("select n_sm from wn_nav where n_id=" & nav_id()).rows(0).item("n_sm"))
            n_open.Text = ubb.tables("select n_open from wn_nav where n_id=" & nav_id()).rows(0).item("n_open")
        End If
    End Sub

    Protected Sub up_new_zlei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_new_zlei_ok.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_updatenav") = "True" Then
            If n_bt.Text = "" Or n_url.Text = "" Or n_px.Text = "" Then
                up_nav_ts.Text = "有必填项没填，请修正后重试"
            ElseIf n_fid.Text = ubb.query_string("navid") Then
                up_nav_ts.Text = "隶属不能设成自己"
            Else
                Dim sql As String
                ' A hidden selector or the "-1" choice leaves n_fid out of the update, so the
                ' stored parent stays unchanged.
                If n_fid.Text = "-1" Or n_fid.Text = "" Then
                    sql = ""
                Else
                    sql = ",n_fid='" & Replace(n_fid.Text, "'", "''") & "'"
                End If
                ' Single quotes in n_px, n_open and n_fid are doubled before quoting; an
                ' unparsable navid makes this update target n_id=0.
                ubb.sql_execute("update wn_nav set n_bt='" & ubb.nbb(n_bt.Text) & "',n_url='" & ubb.nbb(n_url.Text) & "',n_px='" & Replace(n_px.Text, "'", "''") & "',n_sm='" & ubb.nbb(n_sm.Text) & "',n_open='" & Replace(n_open.Text, "'", "''") & "'" & sql & " where n_id=" & nav_id())
                up_nav_ts.Text = "修改成功"
            End If
        End If
    End Sub
End Class
