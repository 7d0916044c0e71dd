' Page that reads Slogan, Keywords and Description from web_config.xml as the object is built,
' then on load sets panel_url to a user-area address chosen from the panel_url query value.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class usercontrolpanel
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState
    Public ubb As New functionubb
    ''' <summary>
    ''' These field initializers run when the page object is constructed, before Page_Load.
    ''' </summary>
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")
    ''' <summary>
    ''' Stays empty until Page_Load assigns it.
    ''' </summary>
    Public panel_url As String = ""

    '注意: 以下的预留位置的宣告: 这是 Web 表单设计工具所需的。
    '不手动编辑这一行。
    Protected WithEvents Navigation1 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents Search3 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents UserControlK5 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ubb.control_ascx()
        ' Only the result "True" selects user/user_dindan.aspx; any other result, including an
        ' empty one, falls to user/index.aspx, both prefixed with ubb.url().
        If ubb.query_string("panel_url") = "True" Then '控制面板
            panel_url = ubb.url() & "user/user_dindan.aspx"
        Else
            panel_url = ubb.url() & "user/index.aspx"
        End If
    End Sub
End Class
