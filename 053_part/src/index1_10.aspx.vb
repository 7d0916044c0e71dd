' Edits eight shop-navigation style settings kept in web_css.xml. A first load fills each text box
' from the file through ubb.xml_tables, and the save click reads the whole file into a DataSet,
' overwrites those eight columns in the first "item" row, and writes it back to the same path.
Imports System.Data
Imports System.Data.OleDb
Imports System.Web

Partial Class parrot_admin_peizhi_css_index1_10
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before any field is touched.
        ubb.cms_anquan()
        ' Filling only on first load keeps the user's edits from being replaced before the save
        ' handler reads them.
        If Not IsPostBack Then
            pz_css_shop_nav_bgimages.Text = ubb.xml_tables("web_css.xml", "css_shop_nav_bgimages")
            pz_css_shop_nav_border.Text = ubb.xml_tables("web_css.xml", "css_shop_nav_border")
            pz_css_shop_nav_text.Text = ubb.xml_tables("web_css.xml", "css_shop_nav_text")
            pz_css_shop_nav_texts.Text = ubb.xml_tables("web_css.xml", "css_shop_nav_texts")
            pz_css_shop_pp_nav_bgimages.Text = ubb.xml_tables("web_css.xml", "css_shop_pp_nav_bgimages")
            pz_css_shop_nav_stype.Text = ubb.xml_tables("web_css.xml", "css_shop_nav_stype")
            pz_css_shop_navs_img.Text = ubb.xml_tables("web_css.xml", "css_shop_navs_img")
            pz_css_shop_navs_imgpaddingleft.Text = ubb.xml_tables("web_css.xml", "css_shop_navs_imgpaddingleft")
        End If
    End Sub
    Protected Sub up_shop_nav_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_shop_nav_ok.Click
        Dim ds As New DataSet
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        Dim dr As DataRow
        ' Only row 0 changes; if "item" has no rows, this throws and nothing is written.
        dr = ds.Tables("item").Rows(0)
        dr("css_shop_nav_border") = pz_css_shop_nav_border.Text
        dr("css_shop_nav_text") = pz_css_shop_nav_text.Text
        dr("css_shop_nav_texts") = pz_css_shop_nav_texts.Text
        dr("css_shop_nav_bgimages") = pz_css_shop_nav_bgimages.Text
        dr("css_shop_pp_nav_bgimages") = pz_css_shop_pp_nav_bgimages.Text
        dr("css_shop_nav_stype") = pz_css_shop_nav_stype.Text
        dr("css_shop_navs_img") = pz_css_shop_navs_img.Text
        dr("css_shop_navs_imgpaddingleft") = pz_css_shop_navs_imgpaddingleft.Text
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Reached only when WriteXml did not throw.
        pz_shop_nav_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub
End Class
