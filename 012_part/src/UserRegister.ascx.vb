Partial Class web_ascx_WebUserControl_UserRegister
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Replaced on every load by Page_Load with the rows of wn_pz, so this empty table is only seen
    ''' before Load runs.
    ''' </summary>
    Public user_dt As System.Data.DataTable = New System.Data.DataTable()
    Public user_play As String

    ''' <summary>
    ''' Stays Nothing unless add_user_ok_Click reaches the insert, after which it holds the string
    ''' "True".
    ''' </summary>
    Public web_user_add_ok As String
    Public ubb As New functionubb

    ''' <summary>
    ''' Copies the source folder itself, not just its contents, under strToPath: copying C:\a\docs
    ''' to D:\b gives D:\b\docs, and a subfolder C:\a\docs\img is handled by a recursive call
    ''' targeting D:\b\docs.
    ''' </summary>
    Public Shared Sub CopyFolder(ByVal strFromPath As String, ByVal strToPath As String)
        '如果源文件夹不存在，则创建
        If System.IO.Directory.Exists(strFromPath) = False Then
            ' A missing source is created empty, so the call then produces an empty folder in the
            ' target instead of failing.
            System.IO.Directory.CreateDirectory(strFromPath)
        End If

        '取源文件夹的名字
        Dim strFolderName As String = strFromPath.Substring(strFromPath.LastIndexOf("\") + 1, strFromPath.Length - strFromPath.LastIndexOf("\") - 1)

        '如果目标文件夹中没有源文件夹则在目标文件夹中创建源文件夹
        If System.IO.Directory.Exists(strToPath & "\" & strFolderName) = False Then
            System.IO.Directory.CreateDirectory(strToPath & "\" & strFolderName)
        End If

        Dim fileList(), strFileName As String

        '取源文件夹中所有文件的名称
        fileList = System.IO.Directory.GetFiles(strFromPath)

        ' Files are copied with overwrite on, so same-named files already in the target are
        ' replaced; subfolders are handled afterwards, one recursive call each.
        Dim strFile As String

        '遍历所有的文件名称
        For Each strFile In fileList

            '取文件名
            strFileName = strFile.Substring(strFile.LastIndexOf("\") + 1, strFile.Length - strFile.LastIndexOf("\") - 1)

            '将文件复制到目标文件夹中，并不改变原文件的拷贝值！
            System.IO.File.Copy(strFile, strToPath & "\" & strFolderName & "\" & strFileName, True)
        Next

        '创建源文件夹的DirectoryInfo实例
        Dim di As New System.IO.DirectoryInfo(strFromPath)

        '遍历源文件中的所有文件夹
        For Each di In di.GetDirectories

            '调用自身CoptyFolder，将源文件夹中的所有文件夹复制到目标文件夹中
            CopyFolder(strFromPath & "\" & di.ToString, strToPath & "\" & strFolderName)
        Next
    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure writes an alert script that sends the browser back
    ''' a page, then Response.End stops the request, so later checks and the insert never run. Only
    ''' when every check passes is the row inserted, the user folder created and web_user_add_ok
    ''' set.
    ''' </summary>
    Protected Sub add_user_ok_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles add_user_ok.Click
        If user_uid.Text.Contains("'") Or user_mima.Text.Contains("'") Or user_mima2.Text.Contains("'") Then
            Response.Write("<script>alert('注册的用户名或密码不能含有特殊符号');history.back();</script>")
            Response.End()
        ElseIf user_uid.Text = "" Or user_mima.Text = "" Or user_mima2.Text = "" Or user_mimats.Text = "" Or user_mimada.Text = "" Or user_name.Text = "" Or user_mial.Text = "" Or user_captcha.Text = "" Then
            Response.Write("<script>alert('有必要项未填，请修正后重试');history.back();</script>")
            Response.End()
        ElseIf Server.UrlEncode(user_uid.Text).Length < 5 Then
            Response.Write("<script>alert('注册的用户名不能少与5个字符，请修正后重试');history.back();</script>")
            Response.End()
        ElseIf Server.UrlEncode(user_mima.Text).Length < 8 Then
            Response.Write("<script>alert('密码不能少与8个字符，请修正后重试');history.back();</script>")
            Response.End()
        ElseIf user_mima.Text <> user_mima2.Text Then
            Response.Write("<script>alert('输入的两次密码不一致，请修正后重试');history.back();</script>")
            Response.End()
        ElseIf user_captcha.Text <> Session("captcha_int") Then
            Response.Write("<script>alert('输入的验证码不正确,请修正后重试');history.back();</script>")
            Response.End()
        Else
            ' Spaces are removed before the duplicate check, so "ab cde" is checked and stored as
            ' "abcde".
            user_uid.Text = user_uid.Text.Replace(" ", "")
            Dim check_user As Integer = ubb.scalar("select count(*) from wn_user where user_uid='" & ubb.nbb(user_uid.Text) & "'")
            If check_user > 0 Then
                Response.Write("<script>alert('用户名已经被占用，请更换用户名后重试');history.back();</script>")
                Response.End()
            ElseIf user_uid.Text = "管理员" Or user_uid.Text.ToLower = "admin" Then
                Response.Write("<script>alert('用户名已经被占用，请更换用户名后重试');history.back();</script>")
                Response.End()
            ElseIf user_recommend_uid.Text <> "" And ubb.scalar("select count(*) from wn_user where user_uid='" & user_recommend_uid.Text.Replace("'", "''") & "'") < 1 Then
                Response.Write("<script>alert('推荐人账号不存在，请修正后重试');history.back();</script>")
                Response.End()
            Else
                ' The captcha is cleared before inserting, so the same code cannot be reused for a
                ' second registration.
                Session.Remove("captcha_int")
                ' user_sec comes from the raw posted form rather than a server control, and
                ' user_lei is fixed at '1' with both grade fields empty.
                ubb.sql_execute("insert into wn_user(user_uid,user_mima,user_mimats,user_mimada,user_name,user_sec,user_mial,user_QQ,user_dh,user_dz,user_yz,user_lei,user_grade,user_admingrade,user_recommend_uid)values('" & ubb.nbb(user_uid.Text.Replace(" ", "")) & "','" & user_mima.Text & "','" & ubb.nbb(user_mimats.Text) & "','" & ubb.nbb(user_mimada.Text) & "','" & ubb.nbb(user_name.Text) & "','" & ubb.nbb(Request.Form.Item("user_sec")) & "','" & ubb.nbb(user_mial.Text) & "','" & ubb.nbb(user_qq.Text) & "','" & ubb.nbb(user_dh.Text) & "','" & ubb.nbb(user_dz.Text) & "','" & ubb.nbb(user_yz.Text) & "','1', '', '','" & ubb.nbb(user_recommend_uid.Text) & "')")

                ' Each new user gets a folder named after the space-stripped user id.
                System.IO.Directory.CreateDirectory(Server.MapPath(ubb.url & "user/user_document/" & user_uid.Text))

                web_user_add_ok = "True"
            End If
        End If
    End Sub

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

    ''' <summary>
    ''' Runs on every request, including the postback that later raises add_user_ok_Click.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        user_dt = ubb.tables("select * from wn_pz")

        add_user_ok.ImageUrl = ubb.url & "web_ascx/web_ascx_inages/add_user_ok.gif"
        add_user_no.ImageUrl = ubb.url & "web_ascx/web_ascx_inages/add_user_no.gif"

        ' Any missing, empty, non-numeric or unmatched user_Spread cookie leaves the recommender
        ' box untouched; TryParse ensures only digits reach the query.
        If Request.Cookies("user_Spread") Is Nothing = True Then Exit Sub
        If Request.Cookies("user_Spread").Value.Length = 0 Then Exit Sub
        Dim spread_id As Integer
        If Not Integer.TryParse(Request.Cookies("user_Spread").Value, spread_id) Then Exit Sub
        Dim spread_dt As System.Data.DataTable = ubb.tables("select top 1 user_uid from wn_user where user_id=" & spread_id)
        If spread_dt.Rows.Count = 0 Then Exit Sub
        ' Because Load runs before the click event, a valid cookie overwrites any recommender the
        ' user typed before the handler reads it.
        user_recommend_uid.Text = spread_dt.Rows(0).Item("user_uid")
    End Sub
End Class
