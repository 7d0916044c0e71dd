' Page class whose public fields are filled when it is built, by ubb.xml_tables lookups of
' web_config.xml keys; each Load then calls ubb.control_ascx.
Partial Class UserRegister
    Inherits System.Web.UI.Page

    Public ubb As New functionubb
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ubb.control_ascx()
    End Sub

End Class
