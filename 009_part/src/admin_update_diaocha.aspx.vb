Imports Microsoft.VisualBasic
Imports System.Data

''' <summary>
''' Edits the dc_bt title of one wn_dc row: the first load fills both boxes and the click writes the
''' new title back.
''' </summary>
Public Class qiye_admin_admin_update_diaocha
    Inherits System.Web.UI.Page

    Protected WithEvents up_dc_id As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_dc_bt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_dc_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents up_dc_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb

    Protected Sub up_dc_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_dc_ok.Click
        ' An empty title only shows a message and leaves the row unchanged.
        If up_dc_bt.Text = "" Then
            up_dc_ts.Text = "选项名不能为空"
        Else
            ' Val turns the id text into a number, so "abc" gives 0 and "12x" gives 12; the title
            ' passes through ubb.nbb before it is quoted.
            ubb.sql_execute("update wn_dc set dc_bt='" & ubb.nbb(up_dc_bt.Text) & "'" & "where dc_id=" & Val(up_dc_id.Text))
            Response.Redirect("admin_diaocha.aspx")
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()    '进行非法注入判断
        ' Loading only on the first request keeps the user's edits from being overwritten before
        ' the click handler runs.
        If IsPostBack Then
            '判断非回发时，初始化从数据中读取数据
        Else

            Dim dt As New DataTable '声明数据表
            dt = ubb.tables("select dc_bt,dc_id from wn_dc where dc_id=" & Val(ubb.query_string("up_dc_id")))

            ' With no matching row both boxes stay empty.
            If dt.Rows.Count > 0 Then
            up_dc_bt.Text = dt.Rows(0).Item("dc_bt")

            up_dc_id.Text = dt.Rows(0).Item("dc_id")
            End If
            dt.Dispose()

        End If
    End Sub
End Class
