''' <summary>
''' Lets an admin view and edit seven settings kept in web_config.xml. Page_Load calls
''' ubb.cms_anquan on every request, and on the first request fills the text boxes through
''' ubb.xml_tables. Clicking up_ok checks that five of the boxes are filled. It then loads the XML
''' into a DataSet, overwrites those seven columns in the first "item" row, and writes the file
''' back. Both the result and any validation message show in pz_ts.
''' </summary>
Public Class parrot_admin_peizhi_vip_jifen
    Inherits System.Web.UI.Page

    Protected WithEvents pz_jifen_add_news As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_jifen_newx_pl As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_jifen_pl As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_jifen_url As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_jifeng_user_login As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_jifen_add_bbstext As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_jifen_add_bbsreply As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_ok As System.Web.UI.WebControls.Button
    Protected WithEvents pz_ts As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb

    Protected Sub up_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_ok.Click
        ' Only the first five boxes are required, so the two bbs boxes may be saved empty.
        If pz_jifen_add_news.Text = "" Or pz_jifen_newx_pl.Text = "" Or pz_jifen_pl.Text = "" Or pz_jifen_url.Text = "" Or pz_jifeng_user_login.Text = "" Then
            pz_ts.Text = "有必填项未填，请修正后重试"
        Else

            Dim ds As New DataSet
            Dim dr As DataRow
            ds.ReadXml(Server.MapPath(ubb.url() + "web_xml/web_config.xml"))
            ' Assumes the file holds an "item" table with at least one row; only row 0 is changed.
            dr = ds.Tables("item").Rows(0)
            dr("pz_jifen_add_news") = pz_jifen_add_news.Text
            dr("pz_jifen_newx_pl") = pz_jifen_newx_pl.Text
            dr("pz_jifen_pl") = pz_jifen_pl.Text
            dr("pz_jifen_url") = pz_jifen_url.Text
            dr("pz_jifeng_user_login") = pz_jifeng_user_login.Text
            dr("pz_jifen_add_bbstext") = pz_jifen_add_bbstext.Text
            dr("pz_jifen_add_bbsreply") = pz_jifen_add_bbsreply.Text
            ' Rewrites the whole file, so other columns read from it are kept as they were.
            ds.WriteXml(Server.MapPath(ubb.url() + "web_xml/web_config.xml"))
            pz_ts.Text = "修改成功"

        End If

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()

        ' Page_Load runs before the click handler, so refilling on postback would replace the
        ' user's edits before they are saved.
        If IsPostBack = False Then
            pz_jifen_add_news.Text = ubb.xml_tables("web_config.xml", "pz_jifen_add_news")
            pz_jifen_newx_pl.Text = ubb.xml_tables("web_config.xml", "pz_jifen_newx_pl")
            pz_jifen_pl.Text = ubb.xml_tables("web_config.xml", "pz_jifen_pl")
            pz_jifen_url.Text = ubb.xml_tables("web_config.xml", "pz_jifen_url")
            pz_jifeng_user_login.Text = ubb.xml_tables("web_config.xml", "pz_jifeng_user_login")
            pz_jifen_add_bbstext.Text = ubb.xml_tables("web_config.xml", "pz_jifen_add_bbstext")
            pz_jifen_add_bbsreply.Text = ubb.xml_tables("web_config.xml", "pz_jifen_add_bbsreply")
        End If
    End Sub
End Class
