' Page that fills three text fields from web_config.xml through ubb when it is constructed, then
' hands loading to ubb.control_ascx.
Imports System.Data.OleDb
Imports System.Web.UI.WebControls

Partial Class BBS_Select
	Inherits System.Web.UI.Page
	Public ubb As New functionubb
	'获取设置信息
	Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
	Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
	Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")
	Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		'程序主体
		ubb.control_ascx()
	End Sub
End Class
