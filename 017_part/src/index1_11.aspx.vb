' Admin page that shows four table style settings from web_css.xml in text boxes on first load,
' then writes the edited values back into that file's first item row when the save button is
' clicked.
Imports System.Data

Partial Public Class parrot_admin_peizhi_css_index1_11
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Filling only on the first load keeps the user's edits from being overwritten before the
        ' click handler reads them.
        If Not Page.IsPostBack Then
            pz_css_youqing_table_border.Text = ubb.xml_tables("web_css.xml", "css_youqing_table_border")
            pz_css_youqing_table_bgcorlor.Text = ubb.xml_tables("web_css.xml", "css_youqing_table_bgcorlor")
            pz_css_youqing_table_leitext.Text = ubb.xml_tables("web_css.xml", "css_youqing_table_leitext")
            pz_css_youqing_table_text.Text = ubb.xml_tables("web_css.xml", "css_youqing_table_text")
        End If
    End Sub

    Protected Sub up_youqing_table_ok_Click(sender As Object, e As EventArgs) Handles up_youqing_table_ok.Click
        Dim myDs As DataSet = New DataSet()
        myDs.ReadXml(Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        ' Only the first row of the item table is changed; an empty table throws here.
        Dim Dr As DataRow = myDs.Tables("item").Rows(0)
        Dr("css_youqing_table_border") = pz_css_youqing_table_border.Text
        Dr("css_youqing_table_bgcorlor") = pz_css_youqing_table_bgcorlor.Text
        Dr("css_youqing_table_leitext") = pz_css_youqing_table_leitext.Text
        Dr("css_youqing_table_text") = pz_css_youqing_table_text.Text
        myDs.WriteXml(Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        '文件写入
        pz_youqing_table_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub
End Class
