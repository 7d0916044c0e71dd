Imports System.Web.UI.WebControls
Imports System.Web.UI

Public Class index
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Navigation1 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents UserControlE3 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents UserControlF5 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents UserControlI7 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents UserControlJ9 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents UserControlK11 As System.Web.UI.WebControls.PlaceHolder
    ''' <summary>
    ''' Slogan, Keywords and Description are read from web_config.xml as field initializers, so
    ''' every page instance loads them before Page_Load runs.
    ''' </summary>
    Public ubb As New functionubb
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")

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

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' After control_ascx runs, a numeric Spread_id in the query string credits that user with
    ''' points, at most once per visitor IP per day.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ubb.control_ascx()
        If ubb.query_string("Spread_id") <> "" Then
            '推广ID
            Dim Msg, CheckSql, str As String
            Dim Spread_id, jifen, uid As Integer
            ' A Spread_id that does not parse, such as "12a", ends the handler with no crediting.
            If Not Integer.TryParse(ubb.query_string("Spread_id"), Spread_id) Then Exit Sub
            ' The yyyy-MM-dd date is the day key, so a second visit from the same IP on the same
            ' date finds a count of 1 and is skipped.
            str = DateTime.Now.ToString("yyyy-MM-dd")
            jifen = ubb.xml_tables("web_config.xml", "pz_jifen_url")
            CheckSql = "select count(*) from wn_user where user_id=" & Spread_id & ""
            uid = ubb.scalar(CheckSql)
            ' Single quotes in the IP are doubled before it goes into the SQL literal.
            CheckSql = "select count(*) from wn_user_Spread where s_ip='" & Replace(CStr(ubb.truthip), "'", "''") & "' and s_time='" & str & "'"
            ' AndAlso skips the IP/date query when no user has that ID.
            If uid > 0 AndAlso ubb.scalar(CheckSql) = 0 Then
                Msg = "insert into wn_user_Spread(s_uid,s_ip,s_time)values(" & Spread_id & ",'" & Replace(CStr(ubb.truthip), "'", "''") & "','" & str & "')"
                ' The insert and the points update are joined with ▓ and sent in one sql_execute
                ' call.
                Msg = Msg & "▓update wn_user set user_jifen=user_jifen+" & jifen & " where user_id=" & Spread_id
                ubb.sql_execute(Msg)
                ' The cookie is set only when points were credited.
                Response.Cookies("user_Spread").Value = Spread_id
            End If
        End If
    End Sub

End Class
