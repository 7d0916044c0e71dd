Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient

Partial Class qiye_admin_admin_cp_pp_lei
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Manages brand categories in wn_cp_pp_lei: it adds a child category under a parent, and it
    ''' edits an existing category's name, sort order and, if chosen, its parent. Page_Load first
    ''' calls ubb.cms_anquan. It then fills the controls according to the admin_url query value,
    ''' which is "add" or "upzlei". The two click handlers check that the text boxes are not empty,
    ''' build SQL and run it through the shared ubb helper. The query values fleiid and zleiid are
    ''' read both on load and on postback.
    ''' </summary>
    Public ubb As New functionubb

    ''' <summary>
    ''' The parent id comes from add_cp_pp_flei_id, which Page_Load fills in "add" mode; Val turns
    ''' non-numeric parent or sort text into 0.
    ''' </summary>
    Protected Sub add_cp_pp_zlei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_cp_pp_zlei_ok.Click
        If add_cp_pp_zlei_bt.Text = "" Then
            add_cp_pp_zlei_ts.Text = "！请输入类名"
            Exit Sub
        End If

        If add_cp_pp_zlei_px.Text = "" Then
            add_cp_pp_zlei_ts.Text = "！请输入类排序"
            Exit Sub
        End If

        ubb.sql_execute("insert into wn_cp_pp_lei(cp_pp_lei_bt,cp_pp_lei_fid,cp_pp_lei_px)values('" & ubb.nbb(add_cp_pp_zlei_bt.Text) & "','" & Val(add_cp_pp_flei_id.Text) & "'," & Val(add_cp_pp_zlei_px.Text) & ")")
        add_cp_pp_zlei_ts.Text = "恭喜！您已经成功添加一个新品牌类别"
        ' Raises the sort box by one so the next add defaults to the following position, for
        ' example 5 becomes 6.
        add_cp_pp_zlei_px.Text = Val(add_cp_pp_zlei_px.Text) + 1

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()

        If ubb.query_string("admin_url") = "add" Then
            Dim da_pp As New DataTable
            da_pp = ubb.tables("select cp_pp_lei_id,cp_pp_lei_bt from wn_cp_pp_lei where cp_pp_lei_id=" & Val(ubb.query_string("fleiid")))
            ' The parent fields are filled only on the first request, so postbacks keep the
            ' control values.
            If IsPostBack = False Then
                add_cp_pp_flei_id.Text = da_pp.Rows(0).Item("cp_pp_lei_id")
                add_cp_pp_flei_bt.Text = ubb.fnbb(da_pp.Rows(0).Item("cp_pp_lei_bt"))
            End If
            da_pp.Dispose()
        End If

        If ubb.query_string("admin_url") = "upzlei" Then
            If IsPostBack = False Then
                Dim da_pp As New DataTable
                ' Rows with fid 0 are top-level categories, offered as the new parent choices.
                da_pp = ubb.tables("select cp_pp_lei_bt,cp_pp_lei_id from wn_cp_pp_lei where cp_pp_lei_fid=0 order by cp_pp_lei_id asc")
                up_cp_pp_flei.DataSource = da_pp
                up_cp_pp_flei.DataTextField = "cp_pp_lei_bt"
                up_cp_pp_flei.DataValueField = "cp_pp_lei_id"
                up_cp_pp_flei.DataBind()
                ' The "-1" item is the default and means keep the current parent;
                ' up_cp_pp_zlei_ok_Click checks for it.
                up_cp_pp_flei.Items.Insert(0, New ListItem("不更改此分类请不必选择", "-1"))

                ' Redirects to the list when zleiid matches no row, before the Rows(0) reads
                ' below.
                If ubb.scalar("select count(*) from wn_cp_pp_lei where cp_pp_lei_id=" & Val(ubb.query_string("zleiid"))) = 0 Then Response.Redirect("admin_cp_pp_lei.aspx")
                up_cp_pp_zlei_bt.Text = ubb.fnbb(ubb.tables("select cp_pp_lei_bt from wn_cp_pp_lei where cp_pp_lei_id=" & Val(ubb.query_string("zleiid"))).rows(0).item("cp_pp_lei_bt"))
                up_cp_pp_zlei_px.Text = ubb.tables("select cp_pp_lei_px from wn_cp_pp_lei where cp_pp_lei_id=" & Val(ubb.query_string("zleiid"))).rows(0).item("cp_pp_lei_px")
            End If
        End If

    End Sub

    Protected Sub up_cp_pp_zlei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_cp_pp_zlei_ok.Click
        If up_cp_pp_zlei_bt.Text = "" Then
            up_cp_pp_zlei_ts.Text = "！类名不能为空"
            Exit Sub
        End If

        If up_cp_pp_zlei_px.Text = "" Then
            up_cp_pp_zlei_ts.Text = "！排序不能为空"
            Exit Sub
        End If

        Dim shisho As String
        ' An empty fragment leaves the parent unchanged; choosing value 3 appends
        ' ",cp_pp_lei_fid='3'".
        If up_cp_pp_flei.text = "-1" Then
            shisho = ""
        Else
            shisho = ",cp_pp_lei_fid='" & Val(up_cp_pp_flei.text) & "'"
        End If

        ' Targets the row named by zleiid in the query string, the same row Page_Load loaded.
        ubb.sql_execute("update wn_cp_pp_lei set cp_pp_lei_bt='" & ubb.nbb(up_cp_pp_zlei_bt.Text) & "',cp_pp_lei_px=" & Val(up_cp_pp_zlei_px.Text) & "" & shisho & " where cp_pp_lei_id=" & Val(ubb.query_string("zleiid")))
        up_cp_pp_zlei_ts.Text = "修改成功"
    End Sub
End Class
