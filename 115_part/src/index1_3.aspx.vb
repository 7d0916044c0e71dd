' Edits four style settings kept in the first "item" row of web_css.xml. On the first request the
' text boxes are filled through ubb.xml_tables. On a button click the whole file is read into a
' DataSet, the four columns are overwritten from the boxes, the file is written back, and a
' message is shown. ubb.cms_anquan runs before either path.
Imports System.Data

Public Class parrot_admin_peizhi_css_index1_3
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents pz_css_news_pl_tables_text As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_css_news_pl_tables_bgimages As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_css_news_pl_tables_pximages As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_css_news_pl_tables_border As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_news_pl_tables_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents pz_news_pl_tables_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb


#Region " Web 窗体设计器生成的代码 "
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
        ' Runs on every request, postbacks included, before any field is filled or saved.
        ubb.cms_anquan()
        ' Filling only on the first request keeps a postback from replacing the user's edits with
        ' file values before the click handler reads the boxes.
        If Not IsPostBack Then
            pz_css_news_pl_tables_text.Text = ubb.xml_tables("web_css.xml", "css_news_pl_tables_text")
            pz_css_news_pl_tables_bgimages.Text = ubb.xml_tables("web_css.xml", "css_news_pl_tables_bgimages")
            pz_css_news_pl_tables_pximages.Text = ubb.xml_tables("web_css.xml", "css_news_pl_tables_pximages")
            pz_css_news_pl_tables_border.Text = ubb.xml_tables("web_css.xml", "css_news_pl_tables_border")
        End If
    End Sub
    Protected Sub up_news_pl_tables_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_news_pl_tables_ok.Click
        Dim newsds As New DataSet
        newsds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Only row 0 is changed; if the "item" table has no rows, Rows(0) throws and nothing is
        ' written.
        Dim dbrow As DataRow = newsds.Tables("item").Rows(0)
        dbrow("css_news_pl_tables_text") = pz_css_news_pl_tables_text.Text
        dbrow("css_news_pl_tables_bgimages") = pz_css_news_pl_tables_bgimages.Text
        dbrow("css_news_pl_tables_pximages") = pz_css_news_pl_tables_pximages.Text
        dbrow("css_news_pl_tables_border") = pz_css_news_pl_tables_border.Text
        ' Writes the whole DataSet back to the path it was read from, so every other row and
        ' column read in is saved again along with the four new values.
        newsds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Set only after WriteXml returns without throwing.
        pz_news_pl_tables_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub
End Class
