' Login page code-behind that loads three site settings from web_config.xml into public fields and
' calls a helper on every page load.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic

Partial Class User_Login
    Inherits Global.System.Web.UI.Page

    Public ubb As New functionubb
    ''' <summary>
    ''' Field initializers run in declaration order, so ubb must be declared above these lines.
    ''' </summary>
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included.
        ubb.control_ascx()
    End Sub
End Class
