' Lets an admin view and edit eleven news-table CSS settings kept in web_css.xml. On first load,
' each text box is filled from the file through ubb.xml_tables. The save button reads the whole
' file into a DataSet, copies the same eleven text boxes into the first "item" row and writes the
' DataSet back to the same path.
Imports System.Data

Partial Class parrot_admin_peizhi_css_index1_4
    Inherits System.Web.UI.Page

    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs before the postback check, so it runs on every request, including the save
        ' postback.
        ubb.cms_anquan()
        ' Load fires before the click handler, so refilling on postback would overwrite the
        ' admin's edits before they are saved.
        If IsPostBack = False Then
            pz_css_news_tables_textpadding.Text = ubb.xml_tables("web_css.xml", "css_news_tables_textpadding")
            pz_css_news_tables_text.Text = ubb.xml_tables("web_css.xml", "css_news_tables_text")
            pz_css_news_tables_bgimages.Text = ubb.xml_tables("web_css.xml", "css_news_tables_bgimages")

            pz_css_news_tables_border.Text = ubb.xml_tables("web_css.xml", "css_news_tables_border")

            pz_css_news_tables_tbimages.Text = ubb.xml_tables("web_css.xml", "css_news_tables_tbimages")
            pz_css_news_tables_tbimagess.Text = ubb.xml_tables("web_css.xml", "css_news_tables_tbimagess")

            pz_css_news_tables2_bgimages.Text = ubb.xml_tables("web_css.xml", "css_news_tables2_bgimages")
            pz_css_news_tables2_bgimages2.Text = ubb.xml_tables("web_css.xml", "css_news_tables2_bgimages2")
            pz_css_news_tables2_textpadding.Text = ubb.xml_tables("web_css.xml", "css_news_tables2_textpadding")

            pz_css_news_tables2_text.Text = ubb.xml_tables("web_css.xml", "css_news_tables2_text")

            pz_css_news_tables2_border.Text = ubb.xml_tables("web_css.xml", "css_news_tables2_border")

        End If

    End Sub

    Protected Sub up_news_tables_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_news_tables_ok.Click
        Dim ds As New DataSet
        ' This must be the same path that WriteXml uses below, so the file is read and written in
        ' place.
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        Dim xmlRow As DataRow
        ' Only the first row is edited; a missing "item" table, an empty table or an absent column
        ' name throws here or on the assignments below.
        xmlRow = ds.Tables("item").Rows(0)
        xmlRow("css_news_tables_textpadding") = pz_css_news_tables_textpadding.Text
        xmlRow("css_news_tables_text") = pz_css_news_tables_text.Text
        xmlRow("css_news_tables_bgimages") = pz_css_news_tables_bgimages.Text
        xmlRow("css_news_tables_border") = pz_css_news_tables_border.Text
        xmlRow("css_news_tables_tbimages") = pz_css_news_tables_tbimages.Text
        xmlRow("css_news_tables_tbimagess") = pz_css_news_tables_tbimagess.Text

        xmlRow("css_news_tables2_bgimages") = pz_css_news_tables2_bgimages.Text
        xmlRow("css_news_tables2_bgimages2") = pz_css_news_tables2_bgimages2.Text
        xmlRow("css_news_tables2_textpadding") = pz_css_news_tables2_textpadding.Text
        xmlRow("css_news_tables2_text") = pz_css_news_tables2_text.Text
        xmlRow("css_news_tables2_border") = pz_css_news_tables2_border.Text

        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Set only after WriteXml returns without throwing.
        pz_news_tables_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"

    End Sub

End Class
