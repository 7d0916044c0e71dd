Imports System.Web.UI.WebControls

Partial Class user_user_add_email
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Shared helper used here for the login check, URL building, the recipient count query and
    ''' running the insert statements.
    ''' </summary>
    Dim ubb As New functionubb
    Dim sql_commandtext As String

    Protected Sub add_email_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_email_ok.Click
        ' Untyped flag; each later check runs only while it is still True, so the message from the
        ' first failed check is the one left in add_email_ts.
        Dim [boolean]
        [boolean] = True
        If add_email_your_name.Text = "" Or add_email_bt.Text = "" Or add_email_nr.Text = "" Then
            add_email_ts.Text = "有必填项未填，请修正后重试"
            [boolean] = False
        End If
        If [boolean] = True Then
            ' A recipient of exactly "管理员" skips the wn_user lookup; any other name must match at
            ' least one user_uid row.
            If add_email_your_name.Text = "管理员" Then
            Else
                [boolean] = False
                If ubb.scalar("select count(*) from wn_user where user_uid='" & ubb.nbb(add_email_your_name.Text) & "'") > 0 Then
                    [boolean] = True
                Else
                    add_email_ts.Text = "信件发送失败，收件人不存在，请修正后重试"
                    [boolean] = False
                End If
            End If
        End If
        If [boolean] = True Then
            ' Compares against the sender name, which Page_Load has already refilled from the
            ' session on this postback.
            If add_email_your_name.Text = add_email_my_name.Text Then
                [boolean] = False
                add_email_ts.Text = "信件发送失败，收件人不能为自己，请修正后重试"
            End If
        End If
        If [boolean] = True Then
            ' Builds two rows with the same sender, recipient, title and body: one with email_name
            ' 'True' and status 已读, one with 'False' and 未读.
            sql_commandtext = "insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('" & ubb.nbb(add_email_my_name.Text) & "','" & ubb.nbb(add_email_your_name.Text) & "','True','" & ubb.nbb(add_email_bt.Text) & "','" & ubb.nbb(add_email_nr.Text) & "','已读')"
            ' The second insert is appended after a ▓ separator, so ubb.sql_execute receives both
            ' statements in one string.
            sql_commandtext = sql_commandtext & "▓insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('" & ubb.nbb(add_email_my_name.Text) & "','" & ubb.nbb(add_email_your_name.Text) & "','False','" & ubb.nbb(add_email_bt.Text) & "','" & ubb.nbb(add_email_nr.Text) & "','未读')"
            ubb.sql_execute(sql_commandtext)
            add_email_ts.Text = "信件发送成功，并已存到发件箱中，请注意查阅"
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.user_login_boolean = False Then
            ' Response.End stops the page here, so a request that is not logged in never reaches
            ' the session lookup below.
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
        ' Runs on every load, including postbacks, before the click handler reads this field.
        add_email_my_name.Text = Server.UrlDecode(Session("user_name"))
    End Sub
End Class
