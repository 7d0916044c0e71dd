Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail

Partial Public Class parrot_admin_youqing_lei
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public ubb As New functionubb
    Dim sql_commandtext As String

    ''' <summary>
    ''' Integer.TryParse leaves id at 0 when the query value is missing or not numeric, so callers
    ''' get 0 rather than an exception.
    ''' </summary>
    Private Function query_id(ByVal name As String) As Integer
        Dim id As Integer
        Integer.TryParse(ubb.query_string(name), id)
        Return id
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim dt As New DataTable
        ' The category list is rebound on every request, postbacks included, so it reflects any
        ' change made earlier in the same request.
        dt = ubb.tables("select yq_lei_name,yq_lei_id from wn_yq_lei")
        yq_lei.DataSource = dt
        yq_lei.DataBind()

        If Request.QueryString("delete_yq_lei") = "delete" Then
            ' Category id 1 is the default and cannot be deleted.
            If query_id("delete_yq_lei_id") = 1 Then
                Response.Write("<script>alert('对不起，你不能删除系统默认分类');history.back();</script>")
                Response.End()
            Else
                ' Links are moved to category 1 before their category is deleted; the two
                ' statements travel as one string joined by the ▓ character.
                sql_commandtext = "update wn_yq set yq_lei='1' where yq_lei='" & query_id("delete_yq_lei_id") & "'"
                sql_commandtext &= "▓delete from wn_yq_lei where yq_lei_id=" & query_id("delete_yq_lei_id")
                ubb.sql_execute(sql_commandtext)
                Response.Redirect("admin_youqing_lei.aspx")
            End If
        End If

        If ubb.query_string("yq_lei_id") <> "" Then
            ' The name box is filled only on the first load, so text the user posts for an update
            ' is not overwritten.
            If Not Page.IsPostBack Then
                Dim lei_dt As DataTable = ubb.tables("select yq_lei_name from wn_yq_lei where yq_lei_id=" & query_id("yq_lei_id"))
                If lei_dt.Rows.Count > 0 Then
                    yq_lei_name.Text = lei_dt.Rows(0).Item("yq_lei_name")
                End If
            End If
            ' A yq_lei_id in the query string puts the form in edit mode by showing the update
            ' button instead of the add button.
            yq_lei_up.Visible = True
            yq_lei_ok.Visible = False
        Else
            yq_lei_up.Visible = False
            yq_lei_ok.Visible = True
        End If
    End Sub

    Protected Sub yq_lei_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles yq_lei_ok.Click
        If yq_lei_name.Text = "" Then
            yq_lei_ts.Text = "请输入分类名称"
            Exit Sub
        End If
        ubb.sql_execute("insert into wn_yq_lei(yq_lei_name)values('" & ubb.nbb(yq_lei_name.Text) & "')")
        ' Re-running Page_Load rebinds the list so the new category appears without a redirect.
        Page_Load(sender, e)
    End Sub

    Protected Sub yq_lei_up_Click(ByVal sender As Object, ByVal e As EventArgs) Handles yq_lei_up.Click
        If yq_lei_name.Text = "" Then
            yq_lei_ts.Text = "请输入分类名称"
            Exit Sub
        End If
        ubb.sql_execute("update wn_yq_lei set yq_lei_name='" & ubb.nbb(yq_lei_name.Text) & "' where yq_lei_id=" & query_id("yq_lei_id"))
        ' The redirect drops yq_lei_id, returning the page to add mode.
        Response.Redirect("admin_youqing_lei.aspx")
    End Sub
End Class
