Imports System.Data

Partial Class parrot_admin_cp_pl_hf
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Helper instance used by both handlers for query-string reads and database calls.
    ''' </summary>
    Public ubb As New FunctionUBB
    Protected Shadows ReadOnly Property Profile As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' If pl_id does not parse, TryParse leaves it at 0, so the update targets pl_id=0.
    ''' </summary>
    Protected Sub pl_hf_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pl_hf_ok.Click
        Dim pl_id As Long
        Long.TryParse(ubb.query_string("pl_id"), pl_id)
        ' Each single quote in pl_verify is doubled so its text fits inside the quoted SQL
        ' literal; the other two fields go through ubb.nbb instead.
        ubb.sql_execute("update wn_cp_pl set pl_nr='" & ubb.nbb(pl_nr.Text) & "',pl_hf='" & ubb.nbb(pl_hf.Text) & "',pl_verify='" & Replace(pl_verify.Text, "'", "''") & "' where pl_id=" & pl_id)
        pl_hf_ts.Text = "回复成功"
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Controls are filled only on the first load, so a postback keeps the user's edits for the
        ' click handler.
        If Not Page.IsPostBack Then
            Dim pl_id As Long
            Long.TryParse(ubb.query_string("pl_id"), pl_id)
            Dim mydata As New DataTable
            mydata = ubb.tables("select pl_user_name,pl_shijian,pl_verify,pl_nr,pl_hf from wn_cp_pl where pl_id=" & pl_id)
            ' With no matching row, the controls keep their markup defaults.
            If mydata.Rows.Count = 0 Then Exit Sub
            pl_user_name.Text = mydata.Rows(0)("pl_user_name")
            pl_shijian.Text = mydata.Rows(0)("pl_shijian")
            pl_verify.SelectedValue = mydata.Rows(0)("pl_verify")
            pl_nr.Text = ubb.fnbb(mydata.Rows(0)("pl_nr"))
            pl_hf.Text = ubb.fnbb(mydata.Rows(0)("pl_hf"))
        End If
    End Sub
End Class
