' Page whose fields read three entries from web_config.xml when the instance is created; on Load
' it calls ubb.control_ascx.
Imports System.Web

Imports System.Web.UI
Imports System.Web.SessionState

Partial Class message
	Inherits System.Web.UI.Page
	Implements System.Web.SessionState.IRequiresSessionState
	Public ubb As New functionubb()
	''' <summary>
	''' Field initializers run at construction, before Page_Load, so these values are already set by
	''' Load.
	''' </summary>
	Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
	Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
	Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")

	Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
		ubb.control_ascx()
	End Sub
End Class
