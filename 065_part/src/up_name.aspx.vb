Imports System.Data
Imports System.IO

Partial Class user_user_up_name
    Inherits System.Web.UI.Page
    Private ubb As New functionubb
    Private user_zl_dt As New DataTable
    Public user_img_sing As String = "" '图片以前
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.End stops the request here, so nothing below runs for a visitor who is not
        ' logged in; the script sends the topmost window to the login page.
        If ubb.user_login_boolean() = False Then '判断是否未登陆，如果是，就不能访问这个页面
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url() & "User_Login.aspx';</script>")
            Response.End() '结束页面执行
        End If
        ' This runs on every request, postbacks included, and looks up the current user by the
        ' session's user_name with single quotes doubled; the later code reads only row 0 of the
        ' result.
        user_zl_dt = ubb.tables("select user_uid,user_name,user_sec,user_QQ,user_mial,user_dh,user_yz,user_dz,user_img,user_qm from wn_user where user_uid='" & Replace(Server.UrlDecode(CStr(Session("user_name"))), "'", "''") & "'")

        ' Filling the boxes only on first load keeps the values the user typed on a postback,
        ' which would otherwise be overwritten before the click handler reads them.
        If IsPostBack = False Then '如果页面是第一次加载
            user_uid.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_uid"), String))
            user_name.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_name"), String))
            user_sec.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_sec"), String))
            user_QQ.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_QQ"), String))
            user_mial.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_mial"), String))
            user_dh.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_dh"), String))
            user_yz.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_yz"), String))
            user_dz.Text = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_dz"), String))
            user_qm.Text = CType(user_zl_dt.Rows(0)("user_qm"), String)
        End If
        ' This is set outside the postback check because Page_Load runs before up_zl_ok_Click,
        ' which needs the stored avatar name to delete the old file.
        user_img_sing = ubb.fnbb(CType(user_zl_dt.Rows(0)("user_img"), String))
    End Sub

    Protected Sub up_zl_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_zl_ok.Click
        ' Only user_name and user_dh are required; every other field may be left blank.
        If user_name.Text = "" Or user_dh.Text = "" Then  '必填项里面有空的
            up_zl_ts.Text = "有必填项未填，请修正后重试"
            Exit Sub
        End If

        Dim up_img_sql As String = ""
        Dim savefile As String '需要上传的文件
        Dim savefileexname As String '上传文件的文件类型
        Dim savefilebig As Integer '上传文件的大小
        Dim up_boolean As String = "True" '要不要上传
        Dim up_img_name As String '上传头像后给头像的随机文件名

        savefile = user_img.FileName.Replace(" ", "") '去掉上传的文件名的里面有些文件是空格，不去的话会上传出错的
        ' The name carries no extension; the one from the uploaded file is appended when saving
        ' and when building the SQL fragment.
        up_img_name = Now.ToString("yyyyMMddHHmmss-ffff") & "-" & Session("user_catgory_id") '生成上传头像后的随机文件名
        savefileexname = Path.GetExtension(savefile) '取得上传文件的文件类型
        ' This is 0 when no file was chosen, so the whole avatar block is skipped and up_img_sql
        ' stays empty, leaving the user_img column unchanged.
        savefilebig = user_img.PostedFile.ContentLength '上传文件大小

        '上传头像的地方
        If savefilebig > 0 Then '上传文件大于0KB
            ' The extension is lowercased first, so ".JPG" and ".Gif" are accepted too.
            If savefileexname.ToLower = ".jpg" Or savefileexname.ToLower = ".gif" Then '只能上传JPG和GIF格式的图片
                ' 20480 bytes is 20 KB: a 20480-byte file is accepted, and a 20481-byte file sets
                ' up_boolean to "False" so no update runs.
                If savefilebig > 20480 Then
                    up_zl_ts.Text = "对不起，上传的头像文件不能大于 20KB"
                    up_boolean = "False"
                Else
                    '删除旧头像
                    Try
                        ' The default avatar is never deleted; any delete error is caught and
                        ' ignored, so the new file is still saved.
                        If user_img_sing <> "img-28.gif" Then '只要不是系统的默认头像，就删除
                            File.Delete(Server.MapPath("../file_editorfile/" & user_img_sing))
                        End If
                    Catch ex As Exception
                    End Try

                    user_img.SaveAs(Server.MapPath("../file_editorfile/" & up_img_name & savefileexname))
                    ' The leading comma lets this fragment slot between the user_dz and user_qm
                    ' assignments in the UPDATE.
                    up_img_sql = ",user_img='" & up_img_name & savefileexname & "'"
                End If
            Else '如果上传的不是图片
                up_zl_ts.Text = "对不起，您选择上传的不是有效的图片文件！"
                up_boolean = "False"
            End If
        End If

        '真实更新上传资料到数据库的地方

        If up_boolean = "True" Then
            Dim user_qm_text As String = ""
            ' Only the first 250 characters are kept; a 300-character text has Remove(250, 50)
            ' applied, which leaves 250.
            If user_qm.Text.Length > 250 Then
                user_qm_text = user_qm.Text.Remove(250, user_qm.Text.Length - 250)
            Else
                user_qm_text = user_qm.Text
            End If

            '更新数据库
            ubb.sql_execute("update wn_user set user_name='" & ubb.nbb(user_name.Text) & "',user_sec='" & Replace(user_sec.Text, "'", "''") & "',user_QQ='" & ubb.nbb(user_QQ.Text) & "',user_mial='" & ubb.nbb(user_mial.Text) & "',user_dh='" & ubb.nbb(user_dh.Text) & "',user_yz='" & ubb.nbb(user_yz.Text) & "',user_dz='" & ubb.nbb(user_dz.Text) & "'" & up_img_sql & ",user_qm='" & ubb.nbb(user_qm_text) & "' where user_uid='" & Replace(CType(user_zl_dt.Rows(0)("user_uid"), String), "'", "''") & "'")
            ' This message appears only when up_boolean stayed "True", which means the UPDATE was
            ' sent.
            up_zl_ts.Text = "修改成功"
        End If
    End Sub
End Class
