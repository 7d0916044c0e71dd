Partial Class web_ascx_user_Account_Binding
    Inherits System.Web.UI.Page
    Dim ubb As New functionubb
    Dim user_mima_dt As New DataTable
    Dim sql_commandtext As String
    ''' <summary>
    ''' Merges the logged-in account into the account named in binding_user: once the password
    ''' matches, its QQ flag and balances move to that account, and everything the logged-in account
    ''' owns is deleted.
    ''' </summary>
    Protected Sub binding_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles binding_ok.Click
        ' user_dt_1 is the logged-in account, looked up by the URL-decoded session name; the code
        ' reads Rows(0) without checking that a row exists.
        Dim user_dt_1 As DataTable = ubb.tables("select user_id,user_uid,user_qqsdk,user_redB,user_jifen,user_img from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'")
        ' user_dt_2 is the target account, matched by both name and password; an empty result
        ' falls to the final Else.
        Dim user_dt_2 As DataTable = ubb.tables("select user_id,user_qqsdk,user_redB,user_jifen from wn_user where user_uid='" & binding_user.Text.Replace("'", "''") & "'and user_mima='" & binding_password.Text.Replace("'", "''") & "'")
        If user_dt_2.Rows.Count > 0 Then
            ' The string "False" in user_qqsdk marks a non-QQ account; only a QQ-login account may
            ' give itself up to another.
            If user_dt_1.Rows(0)("user_qqsdk") = "False" Then
                binding_ts.Text = "操作失败！您不是QQ集成登录用户不能进行账户绑定操作。"
            ElseIf user_dt_2.Rows(0)("user_qqsdk") <> "False" Then
                binding_ts.Text = "操作失败！对方账户已经被绑定，不能再进行绑定操作。"
            ElseIf binding_user.Text = "" And binding_password.Text = "" Then
                binding_ts.Text = "操作失败！绑定登录用户名和用户登录密码不能为空。"
            Else
                Try
                    ' The old user's document folder is removed recursively; any failure is
                    ' swallowed so the merge still continues.
                    System.IO.Directory.Delete(path_in(ubb.url() & "user/user_document/", user_dt_1.Rows(0)("user_uid").ToString()), True)
                Catch ex As Exception
                End Try
                Try
                    ' Any avatar other than img-28.gif is deleted, with path_in keeping the file
                    ' inside file_editorfile.
                    If user_dt_1.Rows(0)("user_img") <> "img-28.gif" Then
                        System.IO.File.Delete(path_in("../file_editorfile/", user_dt_1.Rows(0)("user_img").ToString()))
                    End If
                Catch ex As Exception
                End Try
                Dim old_uid As String = Replace(user_dt_1.Rows(0)("user_uid").ToString(), "'", "''")
                ' Adds the old account's balances to the target's, so old values of user_redB 5
                ' and user_jifen 20 raise the target's by 5 and 20.
                sql_commandtext = "update wn_user set user_qqsdk='" & Replace(user_dt_1.Rows(0)("user_qqsdk").ToString(), "'", "''") & "',user_redB=user_redB+" & user_dt_1.Rows(0)("user_redB") & ",user_jifen=user_jifen+" & user_dt_1.Rows(0)("user_jifen") & " where user_id=" & user_dt_2.Rows(0)("user_id")
                ' Notepad entries move to the target's id rather than being deleted.
                sql_commandtext = sql_commandtext & "▓" & "update wn_user_notepad set user_notepad_uid=" & user_dt_2.Rows(0)("user_id") & " where user_notepad_uid=" & user_dt_1.Rows(0)("user_id")
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_email where email_my_name='" & old_uid & "' or email_your_name='" & old_uid & "'"
                ' Posts are read now, before the batch runs, so replies to each post can be queued
                ' for deletion while the post rows still exist.
                Dim bbs_dt As DataTable = ubb.tables("select bbs_text_id from wn_bbs_text where bbs_text_user_uid='" & old_uid & "'")
                Dim bbs_0 As Integer
                For bbs_0 = 0 To bbs_dt.Rows.Count - 1
                    sql_commandtext = sql_commandtext & "▓" & "delete from wn_bbs_reply where bbs_reply_text_id=" & bbs_dt.Rows(bbs_0)("bbs_text_id")
                Next
                ' Replies are deleted before the posts they belong to.
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_bbs_reply where bbs_reply_user_uid='" & old_uid & "'"
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_bbs_text where bbs_text_user_uid='" & old_uid & "'"
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_user_redblog where log_user_id=" & user_dt_1.Rows(0)("user_id")
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_user_scoring where s_uid=" & user_dt_1.Rows(0)("user_id")
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_user_Spread where s_uid=" & user_dt_1.Rows(0)("user_id")
                ' Accounts recommended by the old user keep their rows but lose the link.
                sql_commandtext = sql_commandtext & "▓" & "update wn_user set user_recommend_uid='' where user_recommend_uid='" & old_uid & "'"
                Dim news_dt As DataTable = ubb.tables("select new_id,new_image from wn_new where new_Author='" & old_uid & "'")
                Dim new_0 As Integer
                For new_0 = 0 To news_dt.Rows.Count - 1
                    Try
                        ' A new_image of "False" means the article has no image; otherwise both
                        ' the full-size and sl copies are deleted.
                        If news_dt.Rows(new_0)("new_image") <> "False" Then
                            System.IO.File.Delete(path_in("../file_newsimages/", news_dt.Rows(new_0)("new_image").ToString()))
                            System.IO.File.Delete(path_in("../file_newsimages/sl/", news_dt.Rows(new_0)("new_image").ToString()))
                        End If
                    Catch ex As Exception
                    End Try
                    sql_commandtext = sql_commandtext & "▓" & "delete from wn_new_pl where pl_uid=" & news_dt.Rows(new_0)("new_id")
                Next
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_new where new_Author='" & old_uid & "'"
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_new_pl where pl_user_name='" & old_uid & "'"
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_cp_pl where pl_user_name='" & old_uid & "'"
                ' The old user row is queued last, after every delete keyed on its name or id.
                sql_commandtext = sql_commandtext & "▓" & "delete from wn_user where user_uid='" & old_uid & "'"
                ' All queued statements go to sql_execute as one string, joined with ▓, in a
                ' single call.
                ubb.sql_execute(sql_commandtext)
                ' Clearing the session logs the user out, because the name it held now points to a
                ' deleted row.
                Session.Remove("user_longin")
                Session.Remove("user_name")
                Session.Remove("user_catgory_id")
                Session.Remove("user_catgory_name")
                Response.Write("<script>alert('用户绑定操作成功，请重新登录');top.location='../index.aspx';</script>")
                Response.End()
            End If
        Else
            binding_ts.Text = "操作失败！绑定登录用户名和用户登录密码不正确。"
        End If
    End Sub
    ''' <summary>
    ''' Resolves name under base_dir and throws ArgumentException unless the result lies strictly
    ''' inside that folder.
    ''' </summary>
    Private Function path_in(ByVal base_dir As String, ByVal name As String) As String
        Dim sep As String = System.IO.Path.DirectorySeparatorChar.ToString()
        ' The trailing separator is added so a sibling such as file_editorfile2 cannot pass the
        ' prefix test.
        Dim base_full As String = System.IO.Path.GetFullPath(Server.MapPath(base_dir)).TrimEnd(System.IO.Path.DirectorySeparatorChar) & sep
        Dim full As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(base_full, name)).TrimEnd(System.IO.Path.DirectorySeparatorChar)
        ' With base C:\site\file_editorfile\, "a.gif" passes, "..\x" becomes C:\site\x and fails,
        ' and "" resolves to the base itself and fails the length check.
        If Not full.StartsWith(base_full, StringComparison.OrdinalIgnoreCase) OrElse full.Length <= base_full.Length Then
            Throw New ArgumentException("name")
        End If
        Return full
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Visitors who are not logged in are sent to the login page before any handler runs.
        If ubb.user_login_boolean() = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End()
        End If
    End Sub
End Class
