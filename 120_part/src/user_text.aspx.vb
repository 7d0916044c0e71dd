Partial Class qiye_parrot_admin_user_text
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Helper instance that both handlers use to read the query string, run queries and write the
    ''' update.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Filled only on the first, non-postback load; on a postback it is a new empty table, and the
    ''' click handler does not read it.
    ''' </summary>
    Public user_dt As New DataTable
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before the id is checked.
        ubb.cms_anquan()
        ' A missing or empty id sends the browser back to the user list.
        If ubb.query_string("id") = "" Then
            Response.Redirect("admin_user.aspx")
        ElseIf IsPostBack = False Then
            ' Val makes the id numeric before it is joined into the SQL, so a non-numeric id
            ' becomes 0.
            user_dt = ubb.tables("select * from wn_user where user_id=" & Val(ubb.query_string("id")))
            ' An id with no matching row also returns to the list.
            If user_dt.Rows.Count = 0 Then
                Response.Redirect("admin_user.aspx")
                Return
            End If
            ' Each column is read as text from the single row, so a DBNull value would throw when
            ' converted.
            user_uid.Text = user_dt.Rows(0)("user_uid")
            user_mimats.Text = user_dt.Rows(0)("user_mimats")
            user_mimada.Text = user_dt.Rows(0)("user_mimada")
            user_name.Text = user_dt.Rows(0)("user_name")

            user_mial.Text = user_dt.Rows(0)("user_mial")
            user_QQ.Text = user_dt.Rows(0)("user_QQ")
            user_dh.Text = user_dt.Rows(0)("user_dh")
            user_yz.Text = user_dt.Rows(0)("user_yz")
            user_dz.Text = user_dt.Rows(0)("user_dz")
            user_redB.Text = user_dt.Rows(0)("user_redB")
            user_jifen.Text = user_dt.Rows(0)("user_jifen")
            user_recommend_uid.Text = user_dt.Rows(0)("user_recommend_uid")
            user_sec.Text = user_dt.Rows(0)("user_sec")
            user_sj.Text = user_dt.Rows(0)("user_sj")
            user_login_time.Text = user_dt.Rows(0)("user_login_time")
            user_pl_admin.Text = user_dt.Rows(0)("user_pl_admin")
            Dim dt As New DataTable
            ' Each category shows its name and uses its id as the item value, which the stored
            ' user_lei is later matched against.
            dt = ubb.tables("select user_lei_name,user_lei_id from wn_user_lei")
            user_lei.DataSource = dt
            user_lei.DataTextField = "user_lei_name"
            user_lei.DataValueField = "user_lei_id"
            user_lei.DataBind()
            ' Binding must come first, because setting Text selects the item with that value and
            ' throws if the list has no such value.
            user_lei.Text = user_dt.Rows(0)("user_lei")
        End If
    End Sub

    ''' <summary>
    ''' Builds one UPDATE for the row named by the query-string id, not by user_dt.
    ''' </summary>
    Protected Sub up_user_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_user_ok.Click
        Dim rt_user_lei As String
        ' For "-1", rt_user_lei stays Nothing, which concatenates as empty text, so the update
        ' leaves user_lei unchanged.
        If user_lei.Text = "-1" Then
        Else
            rt_user_lei = ",user_lei='" & user_lei.Text.Replace("'", "''") & "'"
        End If
        ' Balance and points go in unquoted through Val, which reads only a leading number:
        ' "12abc" gives 12, and "abc" gives 0.
        ubb.sql_execute("update wn_user set user_mimats='" & ubb.nbb(user_mimats.Text) & "',user_mimada='" & ubb.nbb(user_mimada.Text) & "',user_name='" & ubb.nbb(user_name.Text) & "',user_sec='" & user_sec.Text.Replace("'", "''") & "',user_mial='" & ubb.nbb(user_mial.Text) & "',user_QQ='" & ubb.nbb(user_QQ.Text) & "',user_dh='" & ubb.nbb(user_dh.Text) & "',user_dz='" & ubb.nbb(user_dz.Text) & "',user_yz='" & ubb.nbb(user_yz.Text) & "',user_redB=" & Val(user_redB.Text) & ",user_jifen=" & Val(user_jifen.Text) & "" & rt_user_lei & ",user_pl_admin='" & user_pl_admin.Text.Replace("'", "''") & "',user_recommend_uid='" & ubb.nbb(user_recommend_uid.Text) & "' where user_id=" & Val(ubb.query_string("id")))
        ' Set once sql_execute returns, without checking how many rows changed.
        up_user_ts.Text = "会员信息修改成功"
    End Sub
End Class
