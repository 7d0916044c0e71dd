' Admin page that shows one news-category choice and four style settings, then saves them into two
' XML files. On the first request Page_Load fills the dropdown from wn_new_lei, adds a fixed first
' entry with value "False", and selects the stored value. The click handler edits the first "item"
' row of web_css.xml, then of web_config.xml, and shows a message only after both writes succeed.
Imports System.Data
Imports System.Xml

Partial Public Class parrot_admin_peizhi_css_index1_2
    Inherits System.Web.UI.Page
    Public ubb As New functionubb


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ubb.cms_anquan()


        ' Loading only on the first request keeps posted edits from being overwritten before the
        ' click handler reads them.
        If Not IsPostBack Then

            pz_index_newtj.DataSource = ubb.tables("select new_lei_bt,new_lei_id from wn_new_lei")
            pz_index_newtj.DataTextField = "new_lei_bt"
            pz_index_newtj.DataValueField = "new_lei_id"
            pz_index_newtj.DataBind()
            pz_index_newtj.Items.Insert(0, New System.Web.UI.WebControls.ListItem("热点推荐", "False"))
            ' Setting Text selects the item whose value equals the stored string.
            pz_index_newtj.Text = ubb.xml_tables("web_config.xml", "pz_index_newtj")

            pz_css_news_top_lefttable_text.Text = ubb.xml_tables("web_css.xml", "css_news_top_lefttable_text")  '加载信息
            pz_css_news_top_lefttable_bgimages.Text = ubb.xml_tables("web_css.xml", "css_news_top_lefttable_bgimages")
            pz_css_news_top_lefttable_pximages.Text = ubb.xml_tables("web_css.xml", "css_news_top_lefttable_pximages")
            pz_css_news_top_lefttable_border.Text = ubb.xml_tables("web_css.xml", "css_news_top_lefttable_border")


        End If


    End Sub


    Protected Sub up_news_top_lefttable_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_news_top_lefttable_ok.Click

        Dim da, myds As DataSet

        da = New DataSet
        da.ReadXml(Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        ' Only row 0 is changed; other rows are written back unchanged.
        Dim mydr As DataRow = da.Tables("item").Rows(0)

        mydr("css_news_top_lefttable_text") = pz_css_news_top_lefttable_text.Text
        mydr("css_news_top_lefttable_bgimages") = pz_css_news_top_lefttable_bgimages.Text
        mydr("css_news_top_lefttable_pximages") = pz_css_news_top_lefttable_pximages.Text
        mydr("css_news_top_lefttable_border") = pz_css_news_top_lefttable_border.Text

        ' WriteXml rewrites the whole file from the DataSet.
        da.WriteXml(Server.MapPath(ubb.url & "web_xml/web_css.xml"))

        myds = New DataSet
        myds.ReadXml(Server.MapPath(ubb.url & "web_xml/web_config.xml"))
        Dim mydr2 As DataRow

        mydr2 = myds.Tables("item").Rows(0)

        mydr2("pz_index_newtj") = pz_index_newtj.Text

        myds.WriteXml(Server.MapPath(ubb.url & "web_xml/web_config.xml"))

        pz_news_top_lefttable_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"


    End Sub
End Class
