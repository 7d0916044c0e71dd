''' <summary>
''' Edits two settings held in web_css.xml, css_shop_randomtable_bgimages and
''' css_shop_randomtable_border, through two text boxes. On the first load the boxes are filled from
''' the file. The button reads the file into a DataSet, updates the first "item" row, writes the
''' file back and shows a success message.
''' </summary>
Public Class parrot_admin_peizhi_css_index1_14
    Inherits System.Web.UI.Page

    Protected WithEvents pz_css_shop_randomtable_bgimages As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_css_shop_randomtable_border As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_shop_randomtable_ok As System.Web.UI.WebControls.Button
    Protected WithEvents pz_shop_randomtable_ts As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Fill the boxes only on the first request, so a postback keeps the user's edited text
        ' instead of reloading the stored values.
        If IsPostBack = False Then
            Me.pz_css_shop_randomtable_bgimages.Text = ubb.xml_tables("web_css.xml", "css_shop_randomtable_bgimages")
            Me.pz_css_shop_randomtable_border.Text = ubb.xml_tables("web_css.xml", "css_shop_randomtable_border")

        End If

    End Sub

    Protected Sub up_shop_randomtable_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_shop_randomtable_ok.Click
        Dim dr As DataRow
        Dim ds As New DataSet()
        ds.ReadXml(Server.MapPath(ubb.url() + "web_xml/web_css.xml"))
        ' Only the first "item" row is changed; a file without that table or row throws here,
        ' before anything is written.
        dr = ds.Tables("item").Rows(0)
        dr("css_shop_randomtable_bgimages") = Me.pz_css_shop_randomtable_bgimages.Text
        dr("css_shop_randomtable_border") = Me.pz_css_shop_randomtable_border.Text

        ' WriteXml rewrites the whole file from the DataSet, so the other columns read in are
        ' saved unchanged.
        ds.WriteXml(Server.MapPath(ubb.url() + "web_xml/web_css.xml"))
        Me.pz_shop_randomtable_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub
End Class
