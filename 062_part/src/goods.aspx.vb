' Reads three settings from web_config.xml when the page is built, then calls ubb.control_ascx on
' each load.
Imports System
Imports System.Web.UI

Partial Public Class Shop_Goods
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    Public ubb As New functionubb

    ''' <summary>
    ''' Initializers run in declaration order, so ubb exists before these reads.
    ''' </summary>
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.control_ascx()
    End Sub

End Class
