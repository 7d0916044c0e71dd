Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Profile

''' <summary>
''' Serves a signed-in user's page of owned goods, and on each load it first checks login and
''' single-session state, then refreshes every goods row's validity against today's date. It then
''' handles an optional "use" or "discard" action from the query string, and finally binds the
''' user's valid goods to the repeater. SQL statements are built as strings and passed to ubb, with
''' several statements joined by the ▓ character into one batch. After a use or a discard, the page
''' redirects back to itself without the query string.
''' </summary>
Public Class user_user_mygoods
    Inherits System.Web.UI.Page

    Protected WithEvents repeater_user_goods As Global.System.Web.UI.WebControls.Repeater

    Private ubb As New functionubb
    Private sql_commandtext As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" + ubb.url() + "User_Login.aspx';</script>") '判断是否登陆
            Response.End()
        End If
        ' A mismatch between the application-level value keyed by this user id and the session's
        ' copy, or a stored site URL differing from ubb.url(), clears the login session keys and
        ' ends the response.
        If (Application("user_login_app" & Session("user_id")) <> Session("user_login_app" & Session("user_id"))) Or (Session("user_url") <> ubb.url()) Then
            Session.Remove("user_longin")
            Session.Remove("user_name")
            Session.Remove("user_catgory_id")
            Session.Remove("user_catgory_name")
            Response.Write("<script>alert('亲爱的用户：您长时间没有操作，为了帐号安全请重新登录！');top.location='" + ubb.url() + "index.aspx';</script>") '判断单点登陆
            Response.End()
            Exit Sub
        End If
        ' Both expired and valid rows are re-evaluated, so an item whose expiry time moves later
        ' can become valid again.
        Dim goods_user As DataTable = ubb.tables("select g_id,g_effective_time from  wn_goods where g_effective='已过期' or g_effective='有效'")
        sql_commandtext = ""
        For i As Integer = 0 To goods_user.Rows.Count - 1
            Dim second_date As Date
            Dim third_date As Date
            ' Formatting and re-parsing drops the time of day, so the comparison counts whole days
            ' from midnight.
            second_date = CDate(Date.Now.ToString("yyyy-MM-dd"))
            third_date = CDate(goods_user.Rows(i)("g_effective_time"))
            ' An expiry one day before today gives -1 and is marked expired, while an expiry of
            ' today gives 0 and stays valid.
            If DateDiff(DateInterval.Day, second_date, third_date).ToString < 0 Then
                sql_commandtext = sql_commandtext & "▓update wn_goods set g_effective='已过期' where g_id=" & goods_user.Rows(i)("g_id")
            Else
                sql_commandtext = sql_commandtext & "▓update wn_goods set g_effective='有效' where g_id=" & goods_user.Rows(i)("g_id")
            End If
        Next
        If sql_commandtext <> "" Then
            ' Each statement was prefixed with ▓, so the leading separator is removed before the
            ' batch is run.
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Dim goods_use_id As Long
        If ubb.query_string("goods_use") = "True" And ubb.query_string("goods_use_id") <> "" And Long.TryParse(ubb.query_string("goods_use_id"), goods_use_id) Then
            Dim goods_use As DataTable = ubb.tables("select * from wn_goods where g_site='自定使用' and g_effective='有效' and g_id=" & goods_use_id)
            If goods_use.Rows.Count > 0 Then
                ' The item is applied only if it belongs to the session user and that user row
                ' still exists.
                If CStr(goods_use.Rows(0)("g_user_id")) = CStr(Session("user_id")) AndAlso ubb.scalar("select count(*) from wn_user where user_id=" & goods_use.Rows(0)("g_user_id")) > 0 Then
                    Dim sql(1) As String
                    Select Case goods_use.Rows(0)("g_manner")
                        Case "会员积分"
                            sql(0) = "user_jifen"
                        Case "会员等级"
                            sql(0) = "user_lei"
                    End Select
                    Select Case goods_use.Rows(0)("g_equation")
                        Case "修改"
                            sql(1) = "="
                        Case "累加"
                            sql(1) = "=" & sql(0) & "+"
                        Case "递减"
                            sql(1) = "=" & sql(0) & "-"
                        Case "乘以"
                            sql(1) = "=" & sql(0) & "*"
                    End Select
                    ' For example, with the points type, the accumulate equation and a quantity of
                    ' 10, this builds "set user_jifen=user_jifen+10".
                    sql_commandtext = "update wn_user set " & sql(0) & sql(1) & goods_use.Rows(0)("g_quantity") & " where user_id=" & goods_use.Rows(0)("g_user_id")
                    ' The item is marked as used in the same batch, so it drops out of the valid
                    ' list.
                    sql_commandtext = sql_commandtext & "▓update wn_goods set g_effective='已使用',g_use_time='" & Now & "' where g_id=" & goods_use_id
                    ubb.sql_execute(sql_commandtext)
                    ' Redirecting to the bare page keeps a refresh from repeating the action.
                    Response.Redirect("user_mygoods.aspx")
                End If
            End If
        End If
        Dim goods_id As Long
        If ubb.query_string("goods_delete") = "True" And ubb.query_string("goods_id") <> "" And Long.TryParse(ubb.query_string("goods_id"), goods_id) Then
            Dim goods_delete As DataTable = ubb.tables("select g_user_id from wn_goods where g_id=" & goods_id)
            If goods_delete.Rows.Count > 0 Then
                If CStr(goods_delete.Rows(0)("g_user_id")) = CStr(Session("user_id")) Then
                    ' The row is not deleted; its owner is replaced with a marker value, so it no
                    ' longer matches this user.
                    ubb.sql_execute("update wn_goods set g_user_id='未发放' where g_id=" & goods_id)
                    Response.Redirect("user_mygoods.aspx")
                End If
            End If
        End If
        Dim Dtuser_goods As DataTable = ubb.tables("select * from wn_goods where g_effective='有效' and g_user_id='" & Session("user_id") & "' order by g_id asc")
        For i As Integer = 0 To Dtuser_goods.Rows.Count - 1
            Dim dr As DataRow = Dtuser_goods.Rows(i)
            ' Only the in-memory table is changed here: g_site becomes the HTML action links, and
            ' self-use items get both use and discard links.
            If dr("g_site") = "自定使用" Then
                dr("g_site") = "<a href =?goods_use=True&goods_use_id=" & dr("g_id") & ">使用</a>&nbsp;|&nbsp;<a href =""?goods_delete=True&goods_id=" & dr("g_id") & """ onclick=""javascrip:return confirm('你确认要丢弃该物品吗？');"">丢弃</a>"
            Else
                dr("g_site") = "<a href =""?goods_delete=True&goods_id=" & dr("g_id") & """ onclick=""javascrip:return confirm('你确认要丢弃该物品吗？');"">丢弃</a>"
            End If
        Next
        repeater_user_goods.DataSource = Dtuser_goods
        repeater_user_goods.DataBind()
    End Sub
End Class
