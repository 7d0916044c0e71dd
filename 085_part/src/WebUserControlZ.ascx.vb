Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Public Class web_ascx_WebUserControlZ
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Shared helper instance through which every query, setting lookup and site URL in this
    ''' control is obtained.
    ''' </summary>
    Public ubb As New functionubb
    Protected WithEvents user_uid As System.Web.UI.WebControls.TextBox
    Protected WithEvents user_mima As System.Web.UI.WebControls.TextBox
    Protected WithEvents web_user_login_ok As System.Web.UI.WebControls.ImageButton

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        web_user_login_ok.ImageUrl = ubb.url() & "web_ascx\web_ascx_inages/img-37.GIF"
    End Sub

    Protected Sub web_user_login_ok_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles web_user_login_ok.Click
        ' If either box is empty, the script shows an alert and goes back in browser history, and
        ' Response.End stops the response so nothing below runs.
        If user_uid.Text = "" Or user_mima.Text = "" Then
            Response.Write("<script>alert('用户名或密码不能为空请重试');history.back();</script>")
            Response.End()
        Else
            ' A row comes back only when both user_uid and user_mima match; no rows falls through
            ' to the final Else branch.
            Dim tb As DataTable = ubb.tables("select user_id,user_uid,user_jifen,user_lei,user_login_time,user_id from wn_user where user_uid='" & ubb.nbb(user_uid.Text) & "' and user_mima='" & ubb.nbb(user_mima.Text) & "'")
            If tb.Rows.Count > 0 Then
                '检查会员类别是否开启，开启才运行
                If ubb.scalar("select count(*) from wn_user_lei where user_lei_grade_true='True'") > 0 Then
                    ' The descending order puts the highest qualifying user_lei_id in row 0.
                    ' Example: user_jifen 150 with enabled grades 0 (id 1), 100 (id 2) and 200 (id
                    ' 3) returns ids 2 and 1, so 2 is picked.
                    Dim tb_lei As DataTable = ubb.tables("select user_lei_id from wn_user_lei where user_lei_grade<=" & tb.Rows(0)("user_jifen") & " and user_lei_grade_True='True' order by user_lei_id desc")
                    If tb_lei.Rows.Count > 0 Then
                        ' Categories only ever rise here: a user already at id 3 is left at 3 when
                        ' 2 is picked.
                        If tb_lei.Rows(0)("user_lei_id") > tb.Rows(0)("user_lei") Then
                            ubb.sql_execute("update wn_user set user_lei='" & tb_lei.Rows(0)("user_lei_id") & "' where user_id=" & tb.Rows(0)("user_id"))
                            ' The in-memory row is updated too, so the name lookup and session
                            ' values below use the new category.
                            tb.Rows(0)("user_lei") = tb_lei.Rows(0)("user_lei_id")
                        End If
                    End If
                End If
                Dim lei As New DataTable
                ' The name is read from row 0 below, so this expects the user's user_lei to exist
                ' in wn_user_lei.
                lei = ubb.tables("select user_lei_name from wn_user_lei where user_lei_id=" & tb.Rows(0)("user_lei"))


                Dim ran As New Random
                ' Random.Next excludes its upper bound, so the value falls between 10000 and 99998
                ' inclusive.
                Dim app_number As String = ran.Next(10000, 99999)
                Session.Item("user_login_app" & tb.Rows(0)("user_id")) = app_number
                ' Session and Application share one key per user_id; a newer login replaces the
                ' Application value, while an earlier session keeps its own copy.
                Application.Item("user_login_app" & tb.Rows(0)("user_id")) = app_number


                Session("user_longin") = True
                Session("user_name") = Server.UrlEncode(tb.Rows(0)("user_uid"))
                Session("user_id") = tb.Rows(0)("user_id")
                Session("user_catgory_id") = tb.Rows(0)("user_lei")
                Session("user_catgory_name") = Server.UrlEncode(lei.Rows(0)("user_lei_name"))
                Session("user_url") = ubb.url()
                ' The points added here come after the category check, so this login's points only
                ' count toward a category at the next login.
                ubb.sql_execute("update wn_user set user_jifen=user_jifen+" & ubb.xml_tables("web_config.xml", "pz_jifeng_user_login") & ",user_login_time='" & Now & "' where user_id=" & tb.Rows(0)("user_id"))
                ' The urlfrom target is used only when ubb.local_url accepts it; otherwise a cp_id
                ' leads to the product page, and with neither the user goes to index.aspx.
                If ubb.query_string("urlfrom") <> "" AndAlso ubb.local_url(Request.QueryString("urlfrom")) Then
                    Response.Redirect(Request.QueryString("urlfrom"))
                Else
                    If ubb.query_string("cp_id") <> "" Then
                        Response.Redirect("Shop_Goods.aspx?cp_id=" & ubb.query_string("cp_id"))
                    Else
                        Response.Redirect("index.aspx")
                    End If
                End If
            Else
                Response.Write("<script>alert('用户名或密码不正确，请重试');history.back();</script>")
                Response.End()
            End If
        End If
    End Sub


End Class
