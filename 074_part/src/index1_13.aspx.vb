' Edits four navigation-div style settings kept in web_css.xml. On first load, four text boxes are
' filled through ubb.xml_tables. Clicking the save button reads the whole file into a DataSet,
' overwrites those four columns in its first item row, and writes the file back.
Imports System.Data

Partial Class parrot_admin_peizhi_css_index1_13
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ubb.cms_anquan()

        ' Filling only on first load keeps postbacks from replacing what the user typed with the
        ' stored values before the click handler reads them.
        If Not Page.IsPostBack Then '表明页面是不是第一次被载入 

            pz_css_dh_div_border.Text = ubb.xml_tables("web_css.xml", "css_dh_div_border")
            pz_css_dh_div_bgcorlor.Text = ubb.xml_tables("web_css.xml", "css_dh_div_bgcorlor")
            pz_css_dh_div_bgimages.Text = ubb.xml_tables("web_css.xml", "css_dh_div_bgimages")
            pz_css_dh_div_text.Text = ubb.xml_tables("web_css.xml", "css_dh_div_text")

        End If
    End Sub

    Protected Sub up_dh_div_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_dh_div_ok.Click

        Dim ds As New DataSet()

        Dim row As DataRow '建立数据行
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Only the first item row is changed, so a file without an item table or row raises an
        ' error here.
        row = ds.Tables("item").Rows(0) '选择数据行
        row("css_dh_div_border") = pz_css_dh_div_border.Text
        row("css_dh_div_bgcorlor") = pz_css_dh_div_bgcorlor.Text
        row("css_dh_div_bgimages") = pz_css_dh_div_bgimages.Text
        row("css_dh_div_text") = pz_css_dh_div_text.Text
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))

        ' This message is reached only when both ReadXml and WriteXml finished without throwing.
        pz_Description_div_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"

    End Sub
End Class
