Imports System.Data
Imports System.Web.UI.WebControls

Partial Class parrot_admin_email_add
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Private sql_commandtext As String

    ''' <summary>
    ''' Builds the personalised body for one recipient: it strips paragraph tags from the template,
    ''' swaps the three bracketed placeholders for the row's user_uid, user_mima and user_name
    ''' columns, then passes the result through ubb.nbb. x must expose Item by column name, so every
    ''' caller passes a DataRow from one of the wn_user queries below.
    ''' </summary>
    Function user_information_replace(ByVal t As String, ByVal x As Object) As String
        t = t.Replace("<p>", "")
        t = t.Replace("</p>", "")
        t = t.Replace("[!--用户名--]", x.Item("user_uid"))
        t = t.Replace("[!--密码--]", x.Item("user_mima"))
        t = t.Replace("[!--真实姓名--]", x.Item("user_name"))
        user_information_replace = ubb.nbb(t)
    End Function

    Protected Sub add_email_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles add_email_ok.Click
        Dim add_email_choose As String
        Dim add_email_data As DataTable
        ' Title and body are both required; nothing is queried or sent until they are filled.
        If add_email_bt.Text = "" Or add_email_nr.Text = "" Then
            add_email_ts.Text = "有必填项未填，请修正后重试"
        ElseIf add_email_your_names.Visible = True And add_email_your_names.Text = "管理员" Then
            add_email_ts.Text = "信件发送失败，收件人不能为自己，请修正后重试"
        Else
            ' "Ever" is the value of the first item that Page_Load inserts, meaning every member
            ' regardless of category.
            If add_email_user_lei.Text = "Ever" Then
                Dim this_i As Integer
                add_email_data = ubb.tables("select user_uid,user_mima,user_name,user_mial from wn_user")
                If add_email_post.Text = "站内信件" Then
                    sql_commandtext = ""
                    For this_i = 0 To add_email_data.Rows.Count - 1
                        ' Each member gets two wn_email rows: one with email_name 'True' marked 已读
                        ' and one with 'False' marked 未读. Each statement is prefixed with the ▓
                        ' separator, and the batch is run as one call after the loop.
                        sql_commandtext = sql_commandtext & "▓insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('管理员','" & add_email_data.Rows(this_i).Item("user_uid").ToString().Replace("'", "''") & "','True','" & ubb.nbb(add_email_bt.Text) & "','" & user_information_replace(add_email_nr.Text, add_email_data.Rows(this_i)) & "','已读')"
                        sql_commandtext = sql_commandtext & "▓insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('管理员','" & add_email_data.Rows(this_i).Item("user_uid").ToString().Replace("'", "''") & "','False','" & ubb.nbb(add_email_bt.Text) & "','" & user_information_replace(add_email_nr.Text, add_email_data.Rows(this_i)) & "','未读')"

                    Next
                    ' With two members the string is "▓A▓B▓C▓D"; Remove(0, 1) drops only the
                    ' leading separator, leaving four statements. An empty member table leaves the
                    ' string empty, so nothing is executed.
                    If sql_commandtext <> "" Then ubb.sql_execute(sql_commandtext.Remove(0, 1))
                ElseIf ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
                    For i As Integer = 0 To add_email_data.Rows.Count - 1
                        ubb.email_form(add_email_data.Rows(i).Item("user_mial"), ubb.nbb(add_email_bt.Text), user_information_replace(add_email_nr.Text, add_email_data.Rows(i)))
                    Next
                Else
                    add_email_ts.Text = "信件发送失败，站点未开启邮件发送功能"
                    ' Leaving here keeps the failure text from being overwritten by the success
                    ' message below.
                    Exit Sub
                End If
                add_email_ts.Text = "信件发送成功，并已存到发件箱中，请注意查阅"
            ElseIf add_email_user_lei.Text = "自定输入" Or (add_email_user_lei.Text <> "Ever" And add_email_user_lei.Text <> "自定输入" And add_email_your_name.Text <> "Ever") Then
                Dim add_email_name As String
                If add_email_user_lei.Text = "自定输入" Then
                    add_email_name = add_email_your_names.Text
                Else
                    add_email_name = add_email_your_name.Text
                End If
                add_email_data = ubb.tables("select user_uid,user_mima,user_name,user_mial from wn_user where user_uid='" & add_email_name.Replace("'", "''") & "'")
                ' add_email_choose is a String, so it holds "True" or "False" and is converted
                ' back to Boolean for each comparison.
                add_email_choose = True
                If add_email_choose = True AndAlso add_email_data.Rows.Count = 0 Then
                    add_email_choose = False
                    add_email_ts.Text = "信件发送失败，收件人不存在，请修正后重试"
                End If
                If add_email_choose = True Then
                    If add_email_post.Text = "站内信件" Then
                        ' A single recipient gives the same read/unread pair as above. The first
                        ' statement has no leading separator, so no Remove is needed before
                        ' executing.
                        sql_commandtext = "insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('管理员','" & add_email_name.Replace("'", "''") & "','True','" & ubb.nbb(add_email_bt.Text) & "','" & user_information_replace(add_email_nr.Text, add_email_data.Rows(0)) & "','已读')"
                        sql_commandtext = sql_commandtext & "▓insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('管理员','" & add_email_name.Replace("'", "''") & "','False','" & ubb.nbb(add_email_bt.Text) & "','" & user_information_replace(add_email_nr.Text, add_email_data.Rows(0)) & "','未读')"
                        ubb.sql_execute(sql_commandtext)
                    ElseIf ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
                        ' Rows(0) is the row matched on user_uid; the lookup above already
                        ' guaranteed at least one row exists.
                        ubb.email_form(add_email_data.Rows(0).Item("user_mial"), ubb.nbb(add_email_bt.Text), user_information_replace(add_email_nr.Text, add_email_data.Rows(0)))
                    Else
                        add_email_ts.Text = "信件发送失败，站点未开启邮件发送功能"
                        Exit Sub
                    End If
                    add_email_ts.Text = "信件发送成功，并已存到发件箱中，请注意查阅"
                End If
            Else
                ' Reached when a category is chosen and the second list is left on its "Ever"
                ' item, so every member of that category is mailed. CLng makes the category id
                ' numeric and throws if the value is not a number.
                add_email_data = ubb.tables("select user_uid,user_mima,user_name,user_mial from wn_user where user_lei=" & CLng(add_email_user_lei.Text).ToString())
                If add_email_post.Text = "站内信件" Then
                    Dim this_i As Integer
                    sql_commandtext = ""
                    For this_i = 0 To add_email_data.Rows.Count - 1
                        sql_commandtext = sql_commandtext & "▓insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('管理员','" & add_email_data.Rows(this_i).Item("user_uid").ToString().Replace("'", "''") & "','True','" & ubb.nbb(add_email_bt.Text) & "','" & user_information_replace(add_email_nr.Text, add_email_data.Rows(this_i)) & "','已读')"
                        sql_commandtext = sql_commandtext & "▓insert into wn_email(email_my_name,email_your_name,email_name,email_bt,email_nr,email_verify)values('管理员','" & add_email_data.Rows(this_i).Item("user_uid").ToString().Replace("'", "''") & "','False','" & ubb.nbb(add_email_bt.Text) & "','" & user_information_replace(add_email_nr.Text, add_email_data.Rows(this_i)) & "','未读')"
                    Next
                    If sql_commandtext <> "" Then ubb.sql_execute(sql_commandtext.Remove(0, 1))
                ElseIf ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
                    For i As Integer = 0 To add_email_data.Rows.Count - 1
                        ubb.email_form(add_email_data.Rows(i).Item("user_mial"), ubb.nbb(add_email_bt.Text), user_information_replace(add_email_nr.Text, add_email_data.Rows(i)))
                    Next
                Else
                    add_email_ts.Text = "信件发送失败，站点未开启邮件发送功能"
                    Exit Sub
                End If
                add_email_ts.Text = "信件发送成功，并已存到发件箱中，请注意查阅"
            End If
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before any list binding or click handling.
        ubb.cms_anquan()
        ' The category list is bound only on the first load, so the user's selection survives
        ' postbacks.
        If IsPostBack = False Then
            add_email_user_lei.DataSource = ubb.tables("select user_lei_name,user_lei_id from wn_user_lei")
            add_email_user_lei.DataTextField = "user_lei_name"
            add_email_user_lei.DataValueField = "user_lei_id"
            add_email_user_lei.DataBind()
            ' The two fixed choices are inserted after DataBind at positions 0 and 1, placing them
            ' ahead of all categories. Their values "Ever" and "自定输入" are the strings the handlers
            ' test for.
            add_email_user_lei.Items.Insert(0, New ListItem("群发信件给所有会员", "Ever"))
            add_email_user_lei.Items.Insert(1, New ListItem("自定输入", "自定输入"))
        End If
    End Sub

    Protected Sub add_email_user_lei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_email_user_lei.SelectedIndexChanged
        ' Switches which recipient control is shown. The self-send check in add_email_ok_Click
        ' depends on this visibility.
        If add_email_user_lei.Text = "Ever" Then
            add_email_your_names.Visible = False
            add_email_your_name.Visible = False
        ElseIf add_email_user_lei.Text = "自定输入" Then
            add_email_your_names.Visible = True
            add_email_your_name.Visible = False
        Else
            ' Fills the member list for the chosen category, newest user_id first, using user_uid
            ' as both text and value.
            add_email_your_name.DataSource = ubb.tables("select user_uid,user_uid from wn_user where user_lei=" & CLng(add_email_user_lei.Text).ToString() & " order by user_id desc")
            add_email_your_name.DataTextField = "user_uid"
            add_email_your_name.DataValueField = "user_uid"
            add_email_your_name.DataBind()
            ' This "Ever" entry is what sends the click handler down the whole-category path
            ' instead of the single-member path.
            add_email_your_name.Items.Insert(0, New ListItem("群发信件给本类会员", "Ever"))
            add_email_your_name.Visible = True
            add_email_your_names.Visible = False
        End If
    End Sub
End Class
