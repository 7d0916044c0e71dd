' Edits three CSS display settings kept in web_xml/web_css.xml. On the first request the page
' fills three text boxes from the file; the click handler reads the whole file into a DataSet,
' overwrites those three fields and saves it back.
Imports System.Data
Imports System.Xml
Imports System.Web
Imports System.Web.Security
Imports System.Web.HttpContext

Partial Public Class parrot_admin_peizhi_css_index1_9
    Inherits System.Web.UI.Page
    Public ubb As New functionubb()

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Filling only on first request keeps posted-back edits, since Load runs before the click
        ' handler reads the boxes.
        If Not IsPostBack Then
            Me.pz_css_dc_xs_bgimages.Text = ubb.xml_tables("web_css.xml", "css_dc_xs_bgimages")
            Me.pz_css_dc_xs_text.Text = ubb.xml_tables("web_css.xml", "css_dc_xs_text")
            Me.pz_css_dc_xs_border.Text = ubb.xml_tables("web_css.xml", "css_dc_xs_border")
        End If
    End Sub

    Protected Sub up_dc_xs_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles up_dc_xs_ok.Click
        Dim ds As New DataSet()
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Only the first row of the "item" table is changed; an empty table makes Rows(0) throw.
        Dim dr As DataRow = ds.Tables("item").Rows(0)
        dr.Item("css_dc_xs_bgimages") = Me.pz_css_dc_xs_bgimages.Text
        dr.Item("css_dc_xs_text") = Me.pz_css_dc_xs_text.Text
        dr.Item("css_dc_xs_border") = Me.pz_css_dc_xs_border.Text

        ' Rewrites the whole file from the DataSet, so the other fields are saved unchanged.
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        Me.pz_dc_xs_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub


End Class
