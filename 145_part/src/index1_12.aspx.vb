''' <summary>
''' Lets an admin edit three login-box style values kept in web_css.xml. On first load the text
''' boxes are filled through ubb.xml_tables. The button writes them back into the first "item" row
''' of that file and shows a success message in the label.
''' </summary>
Public Class parrot_admin_peizhi_css_index1_12
    Inherits System.Web.UI.Page

    Protected WithEvents pz_css_user_login_border As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_css_user_login_bgcorlor As System.Web.UI.WebControls.TextBox
    Protected WithEvents pz_css_user_login_bgimages As System.Web.UI.WebControls.TextBox
    Protected WithEvents up_user_login_ok As System.Web.UI.WebControls.Button
    Protected WithEvents pz_user_login_ts As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb  '引用模块

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Filling only on the first request keeps a postback from replacing the user's edits
        ' before the click handler reads them.
        If Not IsPostBack Then
            pz_css_user_login_border.Text = ubb.xml_tables("web_css.xml", "css_user_login_border")
            pz_css_user_login_bgcorlor.Text = ubb.xml_tables("web_css.xml", "css_user_login_bgcorlor")
            pz_css_user_login_bgimages.Text = ubb.xml_tables("web_css.xml", "css_user_login_bgimages")
        End If
    End Sub

    Protected Sub up_user_login_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_user_login_ok.Click
        Dim row As DataRow
        Dim ds As DataSet = New DataSet()
        ds.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Only row 0 is changed. The code has no guard, so a file without an "item" table or rows
        ' throws here.
        row = ds.Tables("item").Rows(0)
        row("css_user_login_border") = Me.pz_css_user_login_border.Text
        row("css_user_login_bgcorlor") = Me.pz_css_user_login_bgcorlor.Text
        row("css_user_login_bgimages") = Me.pz_css_user_login_bgimages.Text
        ' The whole file is rewritten from the DataSet, so other columns keep the values that were
        ' read.
        ds.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        pz_user_login_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub

End Class
