' Lets an admin edit ten navigation style settings kept in web_css.xml. On first load each setting
' is read into its own text box. On a button click the box values are written back to the first
' "item" row, and the whole file is saved. A message is then shown.
Imports System
Imports System.Web
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Transactions
Imports System.Xml
Imports System.IO.StringReader
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class parrot_admin_peizhi_css_index1_5
    Inherits System.Web.UI.Page
Public ubb As New functionubb
    
    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return DirectCast(Context.Profile, DefaultProfile)
        End Get
    End Property
Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
       ' Runs on every request, postbacks included, before any control is filled.
       ubb.cms_anquan()
        ' Load runs before the click handler. Refilling the boxes on a postback would replace the
        ' user's edits with the file values, so the save would write back unchanged data.
        If Not IsPostBack Then
            pz_css_wz_nav_text.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_text")
            pz_css_wz_nav_hover.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_hover")
            pz_css_wz_nav_bgimages.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_bgimages")
            pz_css_wz_nav_bgimagess.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_bgimagess")
            pz_css_nwz_nav_border.Text = ubb.xml_tables("web_css.xml", "css_nwz_nav_border")
            pz_css_nwz_nav_height.Text = ubb.xml_tables("web_css.xml", "css_nwz_nav_height")
            pz_css_wz_nav_size.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_size")
            pz_css_wz_nav_weight.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_weight")
            pz_css_wz_nav_align.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_align")
            pz_css_wz_nav_margin_left.Text = ubb.xml_tables("web_css.xml", "css_wz_nav_margin_left")
        End If
    End Sub

    Protected Sub up_wz_nav_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_wz_nav_ok.Click
        Dim xmlContext As New DataSet
        ' Reads the whole file into a DataSet. The path is built the same way as the save path
        ' below, so the file that is read is the file that is overwritten.
        xmlContext.ReadXml(Server.MapPath(ubb.url() + "web_xml/web_css.xml")) '将xml文件中的数据读到ds中
        Dim myRow As DataRow
        ' Only the first row is changed. A missing "item" table or an empty table makes this line
        ' throw, and nothing is saved.
        myRow = xmlContext.Tables("item").Rows(0)
        myRow("css_wz_nav_text") = pz_css_wz_nav_text.Text
        myRow("css_wz_nav_hover") = pz_css_wz_nav_hover.Text
        myRow("css_wz_nav_bgimages") = pz_css_wz_nav_bgimages.Text
        myRow("css_wz_nav_bgimagess") = pz_css_wz_nav_bgimagess.Text
        myRow("css_nwz_nav_border") = pz_css_nwz_nav_border.Text
        myRow("css_nwz_nav_height") = pz_css_nwz_nav_height.Text
        myRow("css_wz_nav_size") = pz_css_wz_nav_size.Text
        myRow("css_wz_nav_weight") = pz_css_wz_nav_weight.Text
        myRow("css_wz_nav_align") = pz_css_wz_nav_align.Text
        myRow("css_wz_nav_margin_left") = pz_css_wz_nav_margin_left.Text
        ' Rewrites the file from the entire DataSet, so tables and rows not edited here are
        ' written back as they were read.
        xmlContext.WriteXml(Server.MapPath(ubb.url() + "web_xml/web_css.xml"))
        ' Reached only if the read and write above raised no exception.
        pz_wz_nav_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub
End Class
