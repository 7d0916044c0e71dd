Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.Profile
Imports System.Text.RegularExpressions

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports functionubb

Partial Class web_ascx_WebUserControlL
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' One instance serves every database, settings, mail and paging call in both handlers below.
    ''' </summary>
    Public ubb As New functionubb       '调用函数类

    ''' <summary>
    ''' Checks the form in order: required fields first, then the captcha. Only when both pass does
    ''' it store the message, optionally mail it and report success. Every branch ends by rerunning
    ''' Page_Load.
    ''' </summary>
    Protected Sub web_liuyan_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles web_liuyan_ok.Click '留言本提交

        ' Or, not OrElse, so all four tests are evaluated. Mail, phone, address and QQ may be left
        ' empty.
        If ly_name.Text = "" Or ly_nr.Text = "" Or ly_bt.Text = "" Or add_ly_captcha.Text = "" Then

            liuyants.Text = "有必填项为填，请修正后重试"

        ElseIf add_ly_captcha.Text <> Session("captcha_int") Then

            ' The text is already known to be nonempty here, so a missing Session("captcha_int")
            ' never matches and lands in this branch.
            liuyants.Text = "输入的验证码不正确,请修正后重试"


        Else
            ' Dropping the code once it matches means the same answer cannot be reused; a repeated
            ' post then fails the check above.
            Session.Remove("captcha_int")

            Dim ly_str As String
            ' The body goes through ubb.nbb first, so the link filters below run on its output.
            ly_str = ubb.nbb(ly_nr.Text)

            '可自动添加代码，防止外链
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.com", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.net", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.org", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.cn", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.cc", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.info", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.mobi", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.tel", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.hk", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.biz", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.me", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.asia", "外链网址被屏蔽", RegexOptions.IgnoreCase)
            ly_str = Regex.Replace(ly_str, "http\:\/\/([\s\S]*?)\.tv", "外链网址被屏蔽", RegexOptions.IgnoreCase)


            ' Values follow the column list, with an empty reply. The category only has its quotes
            ' doubled, the body is the filtered ly_str, and ly_verify, which the listing filters
            ' on, is not set here.
            ubb.sql_execute("insert into wn_ly(ly_lei,ly_bt,ly_name,ly_mail,ly_dh,ly_dz,ly_qq,ly_nr,ly_reply)values('" & Replace(ly_lei.Text, "'", "''") & "','" & ubb.nbb(ly_bt.Text) & "','" & ubb.nbb(ly_name.Text) & "','" & ubb.nbb(ly_mail.Text) & "','" & ubb.nbb(ly_dh.Text) & "','" & ubb.nbb(ly_dz.Text) & "','" & ubb.nbb(ly_qq.Text) & "','" & ly_str & "','')")

            ' Mail is sent only when the setting reads exactly "True".
            If ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then

                Dim mail_bt As String
                ' Authority includes the port when it is not the default one.
                mail_bt = "来自[http://" & Me.Request.Url.Authority & "]在线留言的消息[" & ubb.nbb(ly_bt.Text) & "]，请注意查收！"
                Dim mail_nr As String = ""

                mail_nr += "<DIV>留言类型：" & ly_lei.Text & "</DIV>"
                mail_nr += "<DIV>笔者姓名：" & ubb.nbb(ly_name.Text) & "</DIV>"
                mail_nr += "<DIV>电子邮件：" & ubb.nbb(ly_mail.Text) & "</DIV>"
                mail_nr += "<DIV>联系电话：" & ubb.nbb(ly_dh.Text) & "</DIV>"
                mail_nr += "<DIV>QQ或MSN：" & ubb.nbb(ly_qq.Text) & "</DIV>"
                mail_nr += "<DIV>联系地址：" & ubb.nbb(ly_dz.Text) & "</DIV>"
                mail_nr += "<DIV>留言主题：" & ubb.nbb(ly_bt.Text) & "</DIV>"
                ' This uses ly_nr through ubb.nbb, not the link-filtered ly_str, so the mail keeps
                ' any links.
                mail_nr += "<DIV>正　　文：" & ubb.nbb(ly_nr.Text) & "</DIV>"


                ubb.email_form(ubb.xml_tables("web_config.xml", "pz_mailurl"), mail_bt, mail_nr)

            End If

            liuyants.Text = "提交成功，谢谢你对我们的支持"


        End If

        ' Load has already fired before this click handler, so this pass rebinds the list and
        ' pager after the insert. Because IsPostBack is true, the dropdown fill and profile
        ' prefill are skipped.
        Page_Load(sender, e)

    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        If Not IsPostBack Then

            Dim ly_lei_list As String
            ly_lei_list = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_ly_lei"))
            ' A setting of "咨询|建议" gives two items, and an empty setting gives one empty item.
            Dim ly_lei_ubb() As String = ly_lei_list.Split("|")

            For intx As Integer = 0 To ly_lei_ubb.Length - 1
                ly_lei.Items.Add(ly_lei_ubb(intx))
            Next

        End If

        '先确认用户是否登录

        If Not ubb.user_login_boolean = True Then

        Else

            ' The prefill runs only on first load, so on postbacks the fields keep what the user
            ' typed.
            If Session("user_url") = ubb.url() AndAlso Not IsPostBack Then

                Dim table_ly_user As New DataTable
                ' Rows(0) below needs at least one matching user; an empty result raises an
                ' exception.
                table_ly_user = ubb.tables("select user_uid,user_dh,user_mial,user_dz,user_qq from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'")

                ly_name.Text = table_ly_user.Rows(0).Item("user_uid")
                ly_dh.Text = table_ly_user.Rows(0).Item("user_dh")
                ly_mail.Text = table_ly_user.Rows(0).Item("user_mial")
                ly_dz.Text = table_ly_user.Rows(0).Item("user_dz")
                ly_qq.Text = table_ly_user.Rows(0).Item("user_qq")

            End If

        End If

        '反序读取留言记录！

        Dim shuxing As String
        shuxing = "ly_id,ly_lei,ly_bt,ly_name,ly_nr,ly_reply,ly_sj"
        Dim tiaojian As String
        ' The clause starts with "and", so it must follow an existing condition, as in the count
        ' query's "where ly_id>0 ".
        tiaojian = "and ly_verify='已审'"
        Dim query As String
        query = "order by ly_id desc"
        Dim page_size As String
        page_size = 10

        ' The page number comes from the page_ye query-string value.
        message_table.DataSource = ubb.tables(ubb.sql_page(page_size, shuxing, "wn_ly", "ly_id", ubb.query_string("page_ye"), tiaojian, query, 1))
        message_table.DataBind()

        ' PageCount holds the number of approved messages, not the number of pages.
        Dim PageCount As Integer = ubb.scalar("select count(*) from wn_ly where ly_id>0 " & tiaojian)
        ' The second argument is the page count by ceiling division: 23 messages give (23+10-1)\10
        ' = 3, and 0 messages give 0.
        Me.web_page.Text = (ubb.web_page(PageCount, (PageCount + page_size - 1) \ page_size))

    End Sub

End Class
