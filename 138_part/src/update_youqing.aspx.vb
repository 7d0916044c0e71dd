Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.SessionState
Imports System.Data

Partial Public Class parrot_admin_update_youqing
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Filling the controls only on the first request keeps edits posted back from being
        ' overwritten before up_ok_Click reads them.
        If IsPostBack = False Then
            Dim dt_yqlei As New DataTable
            Dim dt_up As New DataTable
            Dim updateId As Integer
            ' A missing or non-numeric update_id leaves updateId at 0.
            Integer.TryParse(CStr(ubb.query_string("update_id")), updateId)

            ' The list is bound before the stored category is assigned below, so that setting its
            ' Text can select the matching item.
            up_lei.DataSource = ubb.tables("select yq_lei_name,yq_lei_id from wn_yq_lei")
            up_lei.DataTextField = "yq_lei_name"
            up_lei.DataValueField = "yq_lei_id"
            up_lei.DataBind()

            dt_up = ubb.tables("select yq_dz,yq_name,yq_lei from wn_yq where yq_id=" & updateId)

            ' Expects a row for updateId; with none, Rows(0) throws.
            up_dz.Text = ubb.fnbb(dt_up.Rows(0)("yq_dz"))
            up_name.Text = ubb.fnbb(dt_up.Rows(0)("yq_name"))
            up_lei.Text = dt_up.Rows(0)("yq_lei")

            dt_up.Dispose()
        End If
    End Sub

    Protected Sub up_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_ok.Click
        ' If either field is empty, the message is shown and nothing is written.
        If up_name.Text = "" Or up_dz.Text = "" Then
            up_ts.Text = "有必填项没填，请修正后重试"
        Else
            Dim updateId As Integer
            Integer.TryParse(CStr(ubb.query_string("update_id")), updateId)
            ' Doubling single quotes keeps the category value inside its quoted SQL literal.
            ubb.sql_execute("update wn_yq set yq_dz='" & ubb.nbb(up_dz.Text) & "',yq_name='" & ubb.nbb(up_name.Text) & "',yq_lei='" & Replace(up_lei.Text, "'", "''") & "' where yq_id=" & updateId)
            up_ts.Text = "修改成功"
        End If
    End Sub
End Class
