' Lets an admin view and edit four shop-table CSS settings kept in web_css.xml. The load handler
' fills the text boxes from the file on the first request, and the button handler writes the boxes
' back into the file's first item row.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class parrot_admin_peizhi_css_index1_7
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before any box is filled.
        ubb.cms_anquan()
        ' Filling only on the first request keeps the user's typed edits from being replaced by
        ' file values on postback.
        If IsPostBack = False Then
            pz_css_shop_table_text.Text = ubb.xml_tables("web_css.xml", "css_shop_table_text")
            pz_css_shop_table_bgimages.Text = ubb.xml_tables("web_css.xml", "css_shop_table_bgimages")
            pz_css_shop_table_border.Text = ubb.xml_tables("web_css.xml", "css_shop_table_border")
            pz_css_shop_table_texts.Text = ubb.xml_tables("web_css.xml", "css_shop_table_texts")
        End If
    End Sub

    Protected Sub up_shop_table_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_shop_table_ok.Click
        Dim ds As New DataSet()
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Only the first item row is changed; a file without an item table or rows makes this
        ' throw.
        Dim foundRow As DataRow = ds.Tables("item").Rows(0)
        foundRow("css_shop_table_text") = pz_css_shop_table_text.Text
        foundRow("css_shop_table_bgimages") = pz_css_shop_table_bgimages.Text
        foundRow("css_shop_table_border") = pz_css_shop_table_border.Text
        foundRow("css_shop_table_texts") = pz_css_shop_table_texts.Text
        ' Writes the whole DataSet back to the same path, so other columns and rows that were read
        ' in are kept.
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        pz_shop_table_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub
End Class
