' Forum page (论坛首页, template web_html/BBS_Panel.html): loads the forum controls into its PlaceHolders.
Public Class BBS_Panel
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.control_ascx()
    End Sub
End Class
