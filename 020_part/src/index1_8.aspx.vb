' Admin page for five CSS settings stored in web_css.xml. On first load it fills the text boxes
' with values from ubb.xml_tables; the save button reads the whole file into a DataSet, overwrites
' those five fields in the first "item" row, and writes the file back.
Imports System.Data
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI

Partial Class parrot_admin_peizhi_css_index1_8
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
#Region "系统自带"

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property


#End Region
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Loading only on first request keeps the user's edits, since Page_Load runs before the
        ' click handler and would otherwise reset the boxes.
        If Not IsPostBack Then
            pz_css_shop_hot_nav_bgimages.Text = ubb.xml_tables("web_css.xml", "css_shop_hot_nav_bgimages")
            pz_css_shop_hot_nav_bgimagess.Text = ubb.xml_tables("web_css.xml", "css_shop_hot_nav_bgimagess")
            pz_css_shop_hot_nav_text.Text = ubb.xml_tables("web_css.xml", "css_shop_hot_nav_text")
            pz_css_shop_hot_nav_texts.Text = ubb.xml_tables("web_css.xml", "css_shop_hot_nav_texts")
            pz_css_shop_hot_bgimages.Text = ubb.xml_tables("web_css.xml", "css_shop_hot_bgimages")
        End If
    End Sub

    Protected Sub up_shop_hot_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_shop_hot_ok.Click
        Dim ds As New DataSet
        Dim dr As DataRow
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' The file must already contain an "item" table with at least one row, or this throws;
        ' only that first row is changed.
        dr = ds.Tables("item").Rows(0)
        dr.Item("css_shop_hot_nav_bgimages") = pz_css_shop_hot_nav_bgimages.Text
        dr.Item("css_shop_hot_nav_bgimagess") = pz_css_shop_hot_nav_bgimagess.Text
        dr.Item("css_shop_hot_nav_text") = pz_css_shop_hot_nav_text.Text
        dr.Item("css_shop_hot_nav_texts") = pz_css_shop_hot_nav_texts.Text
        dr.Item("css_shop_hot_bgimages") = pz_css_shop_hot_bgimages.Text
        ' Everything read into the DataSet is written back, so other settings in the file are
        ' kept.
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        pz_shop_hot_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub
End Class
