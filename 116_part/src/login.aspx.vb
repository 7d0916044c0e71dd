Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Xml
''' <summary>
''' Page that signs a user in or out; a successful login fills Session with the user's identity and
''' stores a random token under a per-user key in both Session and Application.
''' </summary>
Public Class web_aspx_web_user_login
    Inherits System.Web.UI.Page

    Protected WithEvents web_user_login_top_name As System.Web.UI.WebControls.TextBox
    Protected WithEvents web_user_login_top_mima As System.Web.UI.WebControls.TextBox
    Protected WithEvents web_user_login_top_ok As System.Web.UI.WebControls.Button
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb
    Public xml_tables As New DataSet
    Dim qqsdk_sing = False
    ''' <summary>
    ''' Holds the rows matched by the login query; only row 0 is used afterwards.
    ''' </summary>
    Dim user_tb As DataTable

    Protected Sub web_user_login_top_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles web_user_login_top_ok.Click

        ' An empty name or password shows an alert and goes back; Response.End stops the response,
        ' so the code below never runs for that request.
        If web_user_login_top_name.Text = "" Or web_user_login_top_mima.Text = "" Then

            Response.Write("<script>alert('用户名或密码不能为空请重试');history.back();</script>")
            Response.End()
            Exit Sub

        Else

            user_tb = ubb.tables("select user_id,user_uid,user_jifen,user_lei,user_login_time,user_id from wn_user where user_uid='" & ubb.nbb(web_user_login_top_name.Text) & "' and user_mima='" & ubb.nbb(web_user_login_top_mima.Text) & "'")

            If user_tb.Rows.Count > 0 Then


                ' The category promotion check runs only when at least one category has
                ' user_lei_grade_true set to 'True'.
                If ubb.scalar("select count(*) from wn_user_lei where user_lei_grade_true='True'") > 0 Then

                    ' The query returns the highest user_lei_id whose grade threshold is at or
                    ' below the user's points. For example, 150 points with grades 0, 100 and 200
                    ' on ids 1, 2 and 3 selects id 2.
                    Dim user_jb As DataTable = ubb.tables("select user_lei_id from wn_user_lei where user_lei_grade<=" & user_tb.Rows(0)("user_jifen") & " and user_lei_grade_True='True' order by user_lei_id desc")

                    If user_jb.Rows.Count > 0 Then

                        ' Categories only move up, never down. The in-memory row is updated too,
                        ' so the category-name lookup below uses the new id.
                        If user_jb.Rows(0)("user_lei_id") > user_tb.Rows(0)("user_lei") Then

                            ubb.sql_execute("update wn_user set user_lei='" & user_jb.Rows(0)("user_lei_id") & "' where user_id=" & user_tb.Rows(0)("user_id"))
                            user_tb.Rows(0)("user_lei") = user_jb.Rows(0)("user_lei_id")

                        End If

                    End If


                End If


                Dim user_tb1 As New DataTable

                ' Row 0 of this result is read at the Session assignment below, so a matching
                ' category row must exist.
                user_tb1 = ubb.tables("select user_lei_name from wn_user_lei where user_lei_id=" & user_tb.Rows(0)("user_lei"))

                Dim user_h As New Random
                ' Random.Next excludes its upper bound, so the token is 10000 to 99998. It is
                ' converted to a string on assignment.
                Dim user_ip As String = user_h.Next(10000, 99999)

                ' The key includes the user id, for example "user_login_app42". Logout removes
                ' only the Application copy.
                Session("user_login_app" & user_tb.Rows(0)("user_id")) = user_ip
                Application("user_login_app" & user_tb.Rows(0)("user_id")) = user_ip

                Session("user_longin") = True
                Session("user_name") = Server.UrlEncode(user_tb.Rows(0)("user_uid"))
                Session("user_id") = user_tb.Rows(0)("user_id")
                Session("user_catgory_id") = user_tb.Rows(0)("user_lei")
                Session("user_catgory_name") = Server.UrlEncode(user_tb1.Rows(0)("user_lei_name"))

                Session("user_url") = ubb.url()

                ' Adds the login points configured in web_config.xml and stamps the login time
                ' with the server's Now.
                ubb.sql_execute("update wn_user set user_jifen=user_jifen+" & ubb.xml_tables("web_config.xml", "pz_jifeng_user_login") & ",user_login_time='" & Now() & "' where user_id=" & user_tb.Rows(0)("user_id"))

                Response.Write("<script language=JavaScript>top.location.reload();</script>")

            Else

                Response.Write("<script>alert('用户名或密码不正确，请重试');history.back();</script>")
                Response.End()
                Exit Sub

            End If

        End If

    End Sub
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton1.Click
        Try
            ' Session("user_id") itself is left in place. Any exception still shows the same
            ' sign-out message.
            Application.Remove("user_login_app" & Session("user_id"))
            Session.Remove("user_longin")
            Session.Remove("user_name")
            Session.Remove("user_catgory_id")
            Session.Remove("user_catgory_name")
            Session.Remove("user_url")
            Response.Write("<script language=JavaScript>alert('你已经成功安全退出');top.location.reload();</script>")
        Catch ex As Exception
            Response.Write("<script language=JavaScript>alert('你已经成功安全退出');top.location.reload();</script>")
        End Try
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs on every request, postbacks included, reading the style XML relative to ubb.url().
        Dim root As String = System.Web.HttpContext.Current.Server.MapPath(ubb.url() & "web_xml/web_css.xml")

        xml_tables.ReadXml(root)

    End Sub
End Class
