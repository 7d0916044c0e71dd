' Admin page for the left news table's text, background-image and border settings, kept in
' web_xml/web_css.xml, plus the pz_news_lefttbimg column of wn_pz. The first load fills the form
' from both places, and the save click writes the edited values back to both.
Imports System.Web.SessionState

Partial Public Class parrot_admin_peizhi_css_index1_6
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ubb.cms_anquan()

        ' The form is filled only on the first load, so a postback does not overwrite the user's
        ' edits before the click handler reads them.
        If Not IsPostBack Then


            pz_css_left_news_table_text.Text = ubb.xml_tables("web_css.xml", "css_left_news_table_text")

            pz_css_left_news_table_bgimages.Text = ubb.xml_tables("web_css.xml", "css_left_news_table_bgimages")

            pz_css_left_news_table_border.Text = ubb.xml_tables("web_css.xml", "css_left_news_table_border")

            ' Reads rows(0), so wn_pz must contain at least one row.
            pz_news_lefttbimg.Text = ubb.tables("select pz_news_lefttbimg from wn_pz").rows(0).item("pz_news_lefttbimg")

        End If

    End Sub


    Protected Sub up_left_news_table_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_left_news_table_ok.Click
        Dim ds As New DataSet()
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        Dim dr As DataRow
        ' Only the first "item" row is changed, and WriteXml then rewrites the whole file.
        dr = ds.Tables("item").Rows(0)
        dr("css_left_news_table_text") = pz_css_left_news_table_text.Text
        dr("css_left_news_table_bgimages") = pz_css_left_news_table_bgimages.Text
        dr("css_left_news_table_border") = pz_css_left_news_table_border.Text
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))

        ' Doubling single quotes keeps the text inside the SQL literal, so O'Neil is stored from
        ' 'O''Neil'. With no WHERE clause, every wn_pz row gets the value.
        ubb.sql_execute("update wn_pz set pz_news_lefttbimg='" & Replace(pz_news_lefttbimg.Text, "'", "''") & "'")

        pz_left_news_table_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"

    End Sub

End Class
