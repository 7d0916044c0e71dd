''' <summary>
''' Shows a poll's options and records one vote per voter per poll. Page_Load fills wn_new_dc_tb
''' with the options of the poll named by the dc_id query value. The button handler checks
''' wn_new_dc_spread for an earlier vote by this voter, then adds one to the chosen option's count,
''' logs the voter and reloads the options. Any exception redirects to the error page.
''' </summary>
Public Class web_aspx_web_news_diaocha
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents new_dc_ok As System.Web.UI.WebControls.Button
    Protected WithEvents new_dc_ts As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    Public ubb As New functionubb
    Public wn_new_dc_tb As DataTable
    Private sql_commandtext As String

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

    Protected Sub new_dc_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles new_dc_ok.Click
        Try
            Dim user_namet As String = ""
            ' Logged-in voters are keyed by their decoded session name; anyone else by the value
            ' truthip returns.
            If ubb.user_login_boolean Then
                user_namet = Server.UrlDecode(Session("user_name"))
            Else
                user_namet = ubb.truthip()
            End If
            ' Single quotes are doubled in both values before they go into the SQL literals.
            If ubb.scalar("select count(*) from wn_new_dc_spread where s_uid='" & Replace(ubb.query_string("dc_id"), "'", "''") & "' and s_user='" & Replace(user_namet, "'", "''") & "'") > 0 Then
                new_dc_ts.Text = "你已经投过票了"
            ElseIf Request.Form("new_dc_radio") = "" Then
                new_dc_ts.Text = "请选择要投票的项"
            Else
                ' Val gives 0 for a non-numeric option value.
                sql_commandtext = "update wn_new_dc set wn_dc_int=wn_dc_int+1 where wn_dc_id=" & Val(Request.Form("new_dc_radio"))
                ' Both statements go to a single sql_execute call in one string, joined by the ▓
                ' character.
                sql_commandtext = sql_commandtext & "▓insert into  wn_new_dc_spread(s_uid,s_user)values('" & Replace(ubb.query_string("dc_id"), "'", "''") & "','" & Replace(user_namet, "'", "''") & "')"
                ubb.sql_execute(sql_commandtext)
                new_dc_ts.Text = "谢谢你的参与"
            End If
            ' Rerunning the load makes wn_new_dc_tb show the count just added.
            Page_Load(sender, e)
        Catch ex As Exception
            Response.Redirect(ubb.url & "Server_Error.aspx")
        End Try
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        wn_new_dc_tb = ubb.tables("select wn_dc_id,wn_dc_bt,wn_dc_int from wn_new_dc where wn_dc_fid=" & Val(ubb.query_string("dc_id")))
    End Sub
End Class
