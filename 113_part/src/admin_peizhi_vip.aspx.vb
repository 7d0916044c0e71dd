''' <summary>
''' Admin page for registration settings. On first load it fills the radio list from the
''' web_config.xml "item" row and fills three text boxes from the wn_pz table. The button writes the
''' values back to both stores.
''' </summary>
Public Class b2b_parrot_admin_peizhi_vip
    Inherits System.Web.UI.Page

    Protected WithEvents pz_add_user_true As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents pz_user_gg As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_userxy As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_user_add_True As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_ok As System.Web.UI.WebControls.Button
    Protected WithEvents pz_ts As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb

    Protected Sub up_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_ok.Click

        Dim ds As New DataSet
        ' The "item" table's first row holds the setting, and WriteXml rewrites the whole file, so
        ' the other columns keep the values just read.
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_config.xml"))
        Dim dr As DataRow = ds.Tables("item").Rows(0)
        dr("pz_add_user_true") = pz_add_user_true.Text
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_config.xml"))

        Dim SQL As String = ""
        SQL += "pz_user_gg='" & ubb.nbb(pz_user_gg.Text) & "',"
        SQL += "pz_userxy='" & ubb.nbb(pz_userxy.Text) & "',"
        SQL += "pz_user_add_True='" & ubb.nbb(pz_user_add_True.Text) & "'"
        ' The UPDATE has no WHERE clause, so every row of wn_pz receives these values.
        ubb.sql_execute("update wn_pz set " & SQL)


        pz_ts.Text = "修改成功"
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Filling controls only on the first request keeps posted edits from being overwritten
        ' before up_ok_Click reads them.
        If Page.IsPostBack = False Then
            Dim get_dt As New DataTable
            get_dt = ubb.tables("select pz_user_gg,pz_userxy,pz_user_add_True from wn_pz")
            pz_add_user_true.Text = ubb.xml_tables("web_config.xml", "pz_add_user_true")

            ' Rows(0) needs wn_pz to hold at least one row; an empty table throws here.
            pz_user_gg.Text = ubb.fnbb(get_dt.Rows(0).Item("pz_user_gg"))
            pz_userxy.Text = ubb.fnbb(get_dt.Rows(0).Item("pz_userxy"))
            pz_user_add_True.Text = ubb.fnbb(get_dt.Rows(0).Item("pz_user_add_True"))

            get_dt.Dispose()
        End If
    End Sub

End Class
