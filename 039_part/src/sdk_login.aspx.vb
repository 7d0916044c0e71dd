Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Security
Imports System.Web.SessionState

''' <summary>
''' Finishes an OAuth sign-in with the provider, then matches the returned openid to a wn_user row,
''' creating one when none exists and registration is allowed, and signs that user in through the
''' session.
''' </summary>
Public Class SDKQQ_SDK_login
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Shared helper for every database query, HTTP fetch, query-string read and config lookup on
    ''' this page.
    ''' </summary>
    Dim ubb As New functionubb

    Dim sql_commandtext As String
    Dim user_tb As DataTable
    ''' <summary>
    ''' Set by Page_Load from the provider response, and read by sdk_login when it looks up the
    ''' user, so it must be filled in before sdk_login runs.
    ''' </summary>
    Dim APP_openid As String
    Dim Random_int As New Random()
    ''' <summary>
    ''' Shared by all requests, and used only through crypto_next.
    ''' </summary>
    Private Shared ReadOnly crypto_rng As New System.Security.Cryptography.RNGCryptoServiceProvider()

    ''' <summary>
    ''' Returns a value from min_value up to max_value minus one, using rejection sampling so every
    ''' residue is equally likely. For 10000 to 99999 the range is 89999, and the limit is
    ''' 4294932278, the largest multiple of the range. Draws at or above the limit are redrawn.
    ''' Equal bounds give a range of zero, and the Mod then divides by zero.
    ''' </summary>
    Private Shared Function crypto_next(ByVal min_value As Integer, ByVal max_value As Integer) As Integer
        Dim range As UInteger = CUInt(max_value - min_value)
        Dim limit As UInteger = UInteger.MaxValue - (UInteger.MaxValue Mod range)
        Dim bytes(3) As Byte
        Dim value As UInteger
        Do
            crypto_rng.GetBytes(bytes)
            value = BitConverter.ToUInt32(bytes, 0)
        Loop While value >= limit
        Return min_value + CInt(value Mod range)
    End Function
    ''' <summary>
    ''' Turns a referrer's numeric user_id into their user_uid, or returns "" when no such row
    ''' exists.
    ''' </summary>
    Private Function spread_uid(ByVal spread_id As Integer) As String
        Dim spread_tb As DataTable = ubb.tables("select top 1 user_uid from wn_user where user_id=" & spread_id)
        If spread_tb.Rows.Count = 0 Then Return ""
        Return CStr(spread_tb.Rows(0).Item("user_uid"))
    End Function
    ''' <summary>
    ''' Keeps drawing 8-digit candidates, from 10000000 to 99999998, and recurses until one is not
    ''' already used as a user_uid.
    ''' </summary>
    Public Function user_uidnonber(ByVal user_uid As String) As String
        If ubb.scalar("select count(*) from wn_user where user_uid='" & user_uid & "'") > 0 Then
            user_uid = Random_int.Next(10000000, 99999999).ToString
            user_uid = user_uidnonber(user_uid)
        End If
        Return user_uid
    End Function
    ''' <summary>
    ''' Expects a wn_user row whose user_qqsdk equals APP_openid. With no row, Rows(0) throws and
    ''' Page_Load's Catch handles it.
    ''' </summary>
    Sub sdk_login()
        user_tb = ubb.tables("select user_id,user_uid,user_jifen,user_lei,user_login_time,user_id from wn_user where user_qqsdk='" & Replace(APP_openid, "'", "''") & "'")
        '判断当前会员的积分够不够升个级
        If ubb.scalar("select count(*) from wn_user_lei where user_lei_grade_true='True'") > 0 Then
            ' Among enabled levels whose threshold is at or below the user's points, takes the
            ' highest user_lei_id. For example, with 150 points and thresholds 0, 100 and 200 on
            ' ids 1, 2 and 3, it picks id 2.
            Dim user_lei_grade_true As DataTable = ubb.tables("select user_lei_id from wn_user_lei where user_lei_grade<=" & user_tb.Rows(0)("user_jifen") & " and user_lei_grade_True='True' order by user_lei_id desc")
            If user_lei_grade_true.Rows.Count > 0 Then
                ' Only raises the level, so a user whose stored level is above the computed one
                ' keeps it.
                If user_lei_grade_true.Rows(0)("user_lei_id") > user_tb.Rows(0)("user_lei") Then
                    ubb.sql_execute("update wn_user set user_lei='" & user_lei_grade_true.Rows(0)("user_lei_id") & "' where user_id=" & user_tb.Rows(0)("user_id"))
                    ' Keeps the in-memory row in step with the table, so the level-name lookup and
                    ' the session values below use the upgraded level.
                    user_tb.Rows(0)("user_lei") = user_lei_grade_true.Rows(0)("user_lei_id")
                End If
            End If
        End If
        Dim wn_user_lei As New DataTable
        wn_user_lei = ubb.tables("select user_lei_name from wn_user_lei where user_lei_id=" & user_tb.Rows(0)("user_lei"))

        '记录在线的ID号
        Dim user_log_app_id As String = crypto_next(10000, 99999).ToString

        '记录在线的ID号
        Me.Session(("user_login_app" & user_tb.Rows(0)("user_id"))) = user_log_app_id
        Application(("user_login_app" & user_tb.Rows(0)("user_id"))) = user_log_app_id
        '写入session
        Session("user_longin") = True
        ' The user_uid and the level name are URL-encoded before being stored in the session.
        Session("user_name") = Server.UrlEncode(CStr(user_tb.Rows(0)("user_uid")))
        Session("user_id") = user_tb.Rows(0)("user_id")
        Session("user_catgory_id") = user_tb.Rows(0)("user_lei")
        Session("user_catgory_name") = Server.UrlEncode(CStr(wn_user_lei.Rows(0)("user_lei_name")))
        Session("user_url") = ubb.url

        ' Runs after the level check, so the configured login bonus added here only counts toward
        ' a level on a later login.
        ubb.sql_execute("update wn_user set user_jifen=user_jifen+" & ubb.xml_tables("web_config.xml", "pz_jifeng_user_login") & ",user_login_time='" & Now() & "' where user_id=" & user_tb.Rows(0)("user_id"))
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Authorization code that the provider passes back on the redirect to this page.
            Dim code As String = ubb.query_string("code")

            Dim QQ_appid As String = ubb.tables("select pz_qqappid from wn_pz").Rows(0).Item("pz_qqappid")
            Dim QQ_appkey As String = ubb.tables("select pz_qqappkey from wn_pz").Rows(0).Item("pz_qqappkey")

            Dim geturl As String

            geturl = "https://graph.qq.com/oauth2.0/token?"
            geturl &= "grant_type=authorization_code"
            geturl &= "&client_id=" & QQ_appid
            geturl &= "&client_secret=" & QQ_appkey
            geturl &= "&code=" & code
            geturl &= "&state=" & ubb.query_string("state")
            ' The redirect_uri is built from the current host only.
            geturl &= "&redirect_uri=" & Server.UrlEncode("http://" & Request.Url.Authority)

            Dim post_html As String
            post_html = ubb.get_htmlcode(geturl, "UTF-8", "Get")
            ' Any response containing the text "error" is treated as a failure. Otherwise the body
            ' is a query string that is reused verbatim in the later requests.
            If post_html.Contains("error") Then
                Response.Write("出错1" & post_html)
            Else
                '获取到qq的APPOpenid码
                APP_openid = ubb.get_htmlcode("https://graph.qq.com/oauth2.0/me?" & post_html, "UTF-8", "Get")
                If APP_openid.Contains("error") = True Then
                    Response.Write("出错2")
                Else
                    ' Takes the second comma-separated part, strips quotes, braces, parentheses
                    ' and semicolons, then keeps the text after the colon. For example, a part
                    ' like "openid":"X"}) becomes X.
                    APP_openid = APP_openid.Split(",")(1)
                    APP_openid = Text.RegularExpressions.Regex.Replace(APP_openid, "(""|\}|\)|\;)", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
                    APP_openid = APP_openid.Split(":")(1)

                    Dim getusermessage As String
                    getusermessage = "https://graph.qq.com/user/get_user_info?"
                    getusermessage &= post_html
                    getusermessage &= "&oauth_consumer_key=" & QQ_appid
                    getusermessage &= "&openid=" & APP_openid

                    Dim usermessage As String
                    usermessage = ubb.get_htmlcode(getusermessage, "UTF-8", "Get")
                    ' After stripping quotes, spaces, braces and semicolons, the fields are read
                    ' by position: index 2 feeds user_mial and index 6 feeds user_sec. Both depend
                    ' on the field order of the response.
                    usermessage = System.Text.RegularExpressions.Regex.Replace(usermessage, "(""| |\{|\}|\;)", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

                    Dim usermessage_sz() As String = usermessage.Split(",")

                    ' Three outcomes: an existing openid logs in, registration switched off in
                    ' config stops here, and otherwise a new account is created.
                    If ubb.tables("select user_id,user_uid,user_jifen,user_lei,user_login_time,user_id from wn_user where user_qqsdk='" & Replace(APP_openid, "'", "''") & "'").Rows.Count > 0 Then
                        sdk_login()
                    ElseIf ubb.xml_tables("web_config.xml", "pz_add_user_true") = "False" Then
                        '会员总开关
                        Response.Write("<script>alert('新会员注册登录失败！\n本站已经禁止了对外开放会员注册功能，详情请联系管理员。');document.location.href='../index.aspx';</script>")
                        Response.End()
                    Else
                        ' The openid is what gets written to the user_qqsdk column in the insert.
                        Dim user_mima As String = APP_openid

                        ' Keeps only word characters from the value of the third field.
                        Dim user_mial As String = Text.RegularExpressions.Regex.Replace(usermessage_sz(2).Split(":")(1), "[^\w]", "")

                        '随机的用户名
                        '随机产生不重复的用户名
                        Dim user_uid As String
                        Dim user_uid_int As Integer
                        ' If the first random uid is taken, a second is drawn and handed to
                        ' user_uidnonber, which retries until it finds an unused one.
                        user_uid_int = Random_int.Next(10000000, 99999999)
                        user_uid = user_uid_int.ToString
                        If ubb.scalar("select count(*) from wn_user where user_uid='" & user_uid & "'") > 0 Then
                            user_uid_int = Random_int.Next(10000000, 99999999)
                            user_uid = user_uid_int.ToString
                            user_uid = user_uidnonber(user_uid)
                        End If
                        '密码
                        Dim user_password As String
                        ' user_uid_int is reused to hold three independent 9-digit values: the
                        ' password, the hint and the answer.
                        user_uid_int = crypto_next(100000000, 999999999)
                        user_password = user_uid_int.ToString

                        '密码提示
                        Dim users_mimats As String
                        user_uid_int = crypto_next(100000000, 999999999)
                        users_mimats = user_uid_int.ToString

                        '生成用户密码的答案
                        Dim user_mimada As String
                        user_uid_int = crypto_next(100000000, 999999999)
                        user_mimada = user_uid_int.ToString

                        Dim user_Spread_id As Integer
                        ' An absent or non-integer referral cookie gives "". Otherwise this is the
                        ' referrer's uid, which is also "" for an unknown id.
                        Dim user_Spread As String = If(Request.Cookies("user_Spread") Is Nothing, "", If(Not Integer.TryParse(Request.Cookies("user_Spread").Value, user_Spread_id), "", spread_uid(user_Spread_id)))

                        ' New accounts start at user_lei '1'.
                        sql_commandtext = "insert into wn_user(user_uid,user_qqsdk,user_mima,user_mimats,user_mimada,user_name,user_sec,user_mial,user_QQ,user_dh,user_dz,user_yz,user_lei,user_grade,user_admingrade,user_recommend_uid)values('" & user_uid & "','" & ubb.nbb(user_mima) & "','" & ubb.nbb(user_password) & "','" & ubb.nbb(users_mimats) & "','" & ubb.nbb(user_mimada) & "','" & ubb.nbb(user_mial) & "','" & ubb.nbb(usermessage_sz(6).Split(":")(1)) & "','', '', '', '', '', '1', '', '','" & ubb.nbb(user_Spread) & "')"

                        ' Appended to the insert with a ▓ separator, so both statements go to
                        ' sql_execute as one string. The welcome message carries the generated
                        ' credentials.
                        sql_commandtext &= "▓insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('" & ubb.xml_tables("web_config.xml", "pz_name") & "','" & user_uid & "','False','来自系统的QQ用户登录消息','欢迎使用QQ快速登录本系统！<br>您在本站的登录用户名：" & user_uid & "<br>登录密码：" & user_password & "<br>密码提示：" & users_mimats & "<br>密码答案：" & user_mimada & "','未读')"

                        ubb.sql_execute(sql_commandtext)
                        ' Creates the user's document folder. The following sdk_login then finds
                        ' the row just inserted.
                        System.IO.Directory.CreateDirectory(Server.MapPath(ubb.url & "user/user_document/" & user_uid))

                        sdk_login()
                    End If


                    '返回上一页
                    Dim urlfrom As String
                    ' Default target is the user control panel. It is replaced only by a non-empty
                    ' urlfrom that ubb.local_url accepts.
                    urlfrom = "http://" & Request.Url.Authority & ubb.url & "usercontrolpanel.aspx"

                    If ubb.query_string("urlfrom") <> "" AndAlso ubb.local_url(ubb.query_string("urlfrom")) Then
                        urlfrom = ubb.query_string("urlfrom")
                    End If
                    Response.Redirect(urlfrom)

                End If
            End If
        Catch ex As Exception
            ' Any exception in the flow, such as a missing config row or an unexpected response
            ' shape, ends with this generic message.
            Response.Write("出错")
        End Try
    End Sub
End Class
