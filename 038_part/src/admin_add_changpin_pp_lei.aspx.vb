' Admin page for the category rows of wn_cp_pp_lei: it lists them, adds rows, edits the row picked
' by the leiid query value, and deletes a row together with its child rows. Page_Load runs first
' on every request: it calls ubb.cms_anquan, reloads cp_pp_lei_tb, then branches on admin_url to
' delete and redirect, or to show the update button and prefill the form. Both click handlers
' check the text boxes, build SQL using sql_id and sql_number for numeric parts and ubb.nbb for
' text, run it, and call Page_Load again so the listing shows the change.
Imports System.Data
Imports System.Data.OleDb
Imports System.Globalization
Public Class qiye_admin_admin_add_cp_pp_lei
    Inherits System.Web.UI.Page
    Protected WithEvents add_cp_pp_lei_bt As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_cp_pp_lei_photo As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_cp_pp_lei_px As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_cp_pp_lei_ok As System.Web.UI.WebControls.Button
    Protected WithEvents up_cp_pp_lei_ok As System.Web.UI.WebControls.Button
    Protected WithEvents add_cp_pp_lei_ts As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Public ubb As New functionubb
    Public cp_pp_lei_tb As New DataTable
    Private sql_commandtext As String
    ''' <summary>
    ''' Any text that is not a whole number becomes "0", so "12" gives "12" but "12a" or "" gives
    ''' "0".
    ''' </summary>
    Private Function sql_id(ByVal text As String) As String
        Dim value As Long
        If Long.TryParse(text, value) Then
            Return value.ToString(CultureInfo.InvariantCulture)
        End If
        Return "0"
    End Function
    ''' <summary>
    ''' Parsed with the invariant culture and without thousands separators, so "3.5" stays "3.5"
    ''' while "3,5" or "abc" becomes "0".
    ''' </summary>
    Private Function sql_number(ByVal text As String) As String
        Dim value As Double
        If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, value) Then
            Return value.ToString(CultureInfo.InvariantCulture)
        End If
        Return "0"
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Only rows with cp_pp_lei_fid=0 are listed, ordered by cp_pp_lei_px ascending.
        cp_pp_lei_tb = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_px,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=0 order by cp_pp_lei_px asc")
        If ubb.query_string("admin_url") = "lei_delete" Then
            sql_commandtext = "delete from wn_cp_pp_lei where cp_pp_lei_id=" & sql_id(ubb.query_string("leiid"))
            ' The second statement also removes rows whose cp_pp_lei_fid points at the deleted id;
            ' both statements go to one sql_execute call, joined by the ▓ character.
            sql_commandtext = sql_commandtext & "▓delete from wn_cp_pp_lei where cp_pp_lei_fid=" & sql_id(ubb.query_string("leiid"))
            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_add_changpin_pp_lei.aspx")
        End If
        If ubb.query_string("admin_url") = "uplei" Then
            up_cp_pp_lei_ok.Visible = True
            add_cp_pp_lei_ok.Visible = False
            ' Prefilling only on the first request keeps the user's edits on postback, so the
            ' update handler reads the new values rather than the stored ones.
            If Not IsPostBack Then
                ' rows(0) throws when no row has this id.
                add_cp_pp_lei_bt.Text = ubb.fnbb(ubb.tables("select cp_pp_lei_bt from wn_cp_pp_lei where cp_pp_lei_id=" & sql_id(ubb.query_string("leiid"))).rows(0).item("cp_pp_lei_bt"))
                add_cp_pp_lei_px.Text = ubb.tables("select cp_pp_lei_px from wn_cp_pp_lei where cp_pp_lei_id=" & sql_id(ubb.query_string("leiid"))).rows(0).item("cp_pp_lei_px")
                add_cp_pp_lei_photo.Text = ubb.fnbb(ubb.tables("select cp_pp_lei_photo from wn_cp_pp_lei where cp_pp_lei_id=" & sql_id(ubb.query_string("leiid"))).rows(0).item("cp_pp_lei_photo"))
            End If
        Else
            up_cp_pp_lei_ok.Visible = False
            add_cp_pp_lei_ok.Visible = True
        End If
    End Sub
    Protected Sub add_cp_pp_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_pp_lei_ok.Click
        If add_cp_pp_lei_bt.Text = "" Then
            add_cp_pp_lei_ts.Text = "！请输入类名称"
            Exit Sub
        End If
        If add_cp_pp_lei_px.Text = "" Then
            add_cp_pp_lei_ts.Text = "！请输入类排序"
            Exit Sub
        End If
        sql_commandtext = "insert into wn_cp_pp_lei(cp_pp_lei_bt,cp_pp_lei_photo,cp_pp_lei_px)values('" & ubb.nbb(add_cp_pp_lei_bt.Text) & "','" & ubb.nbb(add_cp_pp_lei_photo.Text) & "'," & sql_number(add_cp_pp_lei_px.Text) & ")"
        ubb.sql_execute(sql_commandtext)
        ' Suggests the next sort value, e.g. "3" becomes "4"; unparsable text counts as 0, so it
        ' becomes "1".
        add_cp_pp_lei_px.Text = (Double.Parse(sql_number(add_cp_pp_lei_px.Text), CultureInfo.InvariantCulture) + 1).ToString(CultureInfo.InvariantCulture)
        Page_Load(sender, e)
    End Sub
    Protected Sub up_cp_pp_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_pp_lei_ok.Click
        If add_cp_pp_lei_bt.Text = "" Then
            add_cp_pp_lei_ts.Text = "！类名不能为空"
            Exit Sub
        End If
        If add_cp_pp_lei_px.Text = "" Then
            add_cp_pp_lei_ts.Text = "！排序不能为空"
            Exit Sub
        End If
        sql_commandtext = "update wn_cp_pp_lei set cp_pp_lei_bt='" & ubb.nbb(add_cp_pp_lei_bt.Text) & "',cp_pp_lei_photo='" & ubb.nbb(add_cp_pp_lei_photo.Text) & "',cp_pp_lei_px=" & sql_number(add_cp_pp_lei_px.Text) & " where cp_pp_lei_id=" & sql_id(ubb.query_string("leiid"))
        ubb.sql_execute(sql_commandtext)
        Page_Load(sender, e)
    End Sub
End Class
