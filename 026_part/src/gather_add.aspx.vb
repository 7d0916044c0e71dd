Imports System.Web.SessionState
Imports System.Web.UI.WebControls
Imports System.Text.RegularExpressions

''' <summary>
''' Admin page for building a news gather rule: the preview button fetches a list page, follows its
''' first matching article link, extracts the title and body with the rule's markers and shows the
''' result; the save button stores the rule's settings as one row of wn_new_caiji.
''' </summary>
Public Class parrot_admin_news_gather_add
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected WithEvents add_gather_name As TextBox
    Protected WithEvents add_gather_category As DropDownList
    Protected WithEvents add_gather_writer As TextBox
    Protected WithEvents add_gather_count As TextBox
    Protected WithEvents add_gather_newsshenghe As DropDownList
    Protected WithEvents add_gather_newspl As DropDownList
    Protected WithEvents add_gather_listurl As TextBox
    Protected WithEvents add_gather_utf As DropDownList
    Protected WithEvents add_gather_liststart As TextBox
    Protected WithEvents add_gather_listend As TextBox
    Protected WithEvents add_gather_textcom As TextBox
    Protected WithEvents add_gather_texturl As TextBox
    Protected WithEvents add_gather_titlestart As TextBox
    Protected WithEvents add_gather_titleend As TextBox
    Protected WithEvents add_gather_textstart As TextBox
    Protected WithEvents add_gather_textend As TextBox
    Protected WithEvents add_gather_replacestring As TextBox
    Protected WithEvents add_gather_replacesdiytring As TextBox
    Protected WithEvents add_gather_addstringfortop As TextBox
    Protected WithEvents add_gather_addstringforfoot As TextBox
    ''' <summary>
    ''' Each item's value is used as a regex pattern, and every checked pattern is deleted from the
    ''' gathered body during preview.
    ''' </summary>
    Protected WithEvents add_gather_replacehtml As CheckBoxList
    ''' <summary>
    ''' The selected value is "False" (skip the stored replacement pairs), "Title", "Text" or "Ever"
    ''' (both title and body).
    ''' </summary>
    Protected WithEvents add_gather_newscreate As RadioButtonList
    Protected WithEvents add_gather_tobe As Button
    Protected WithEvents gather_ok As Button
    Protected WithEvents add_gather_ts As Label
    Protected WithEvents gather_text_text As TextBox
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb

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
    ''' Does a synchronous GET (the False argument to open) through the msxml2.xmlhttp COM object
    ''' and decodes the raw response bytes with bytestobstr. Any exception yields "", so callers
    ''' treat an empty result as a failed fetch.
    ''' </summary>
    Public Function getpage(ByVal url, ByVal charset)
        Try
            Dim xmlhttp = CreateObject("msxml2.xmlhttp")
            With xmlhttp
                .open("get", url, False)
                .send()
                getpage = bytestobstr(.responsebody, charset)
            End With
            xmlhttp = Nothing
        Catch ex As Exception
            getpage = ""
        End Try
    End Function
    ''' <summary>
    ''' Decodes a byte array through an adodb.stream: the bytes are written in binary mode (type 1,
    ''' mode 3 read/write), then the stream is reread as text (type 2) in the given charset. Returns
    ''' "" on any error, for example an unknown charset name.
    ''' </summary>
    Public Function bytestobstr(ByVal body As Object, ByVal charset As String)
        Try
            Dim objstream = CreateObject("adodb.stream")
            With objstream
                .type = 1
                .mode = 3
                .open()
                .write(body)
                ' ADODB only lets Type change while Position is 0, so the rewind must come before
                ' the switch to text.
                .position = 0
                .type = 2
                .charset = charset
                bytestobstr = .readtext()
                .close
            End With
            objstream = Nothing
        Catch ex As Exception
            bytestobstr = ""
        End Try
    End Function
    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. it's becomes
    ''' it''s; Nothing is returned as is.
    ''' </summary>
    Private Function sqlsafe(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Puts a disabled attribute on every item whose value is "False", so the browser will not let
    ''' it be chosen.
    ''' </summary>
    Public Sub DisAbleDropDownListItem(ByVal ddl As DropDownList)
        For Each li As ListItem In ddl.Items
            If li.Value = "False" Then
                li.Attributes.Add("disabled", "disabled")
            End If
        Next
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If Not IsPostBack Then
            ' The placeholder's value is "False", the same value add_gather_tobe_Click rejects as
            ' "no category".
            Me.add_gather_category.Items.Insert(0, New ListItem("请选择文章的分类", "False"))
            Dim newscategory As String = ubb.request_file("../web_xml/news_catgory.xml")
            ' Records are separated by '|' and fields by ','. Field 0 is the display text, field 1
            ' the value and field 2 a flag. A flag of "False" makes the item's value "False" as
            ' well, so it is disabled and rejected. For example "Sports,7,True" gives item Sports
            ' with value 7.
            Dim newscategoryarr() As String = newscategory.Split(New Char() {"|"c})
            Try
                Dim i As Integer
                For i = 0 To newscategoryarr.Length - 1
                    Dim newscaegory_temp() As String = newscategoryarr(i).Split(New Char() {","c})
                    If newscaegory_temp(2) = "False" Then
                        Me.add_gather_category.Items.Insert(i + 1, New ListItem(newscaegory_temp(0), newscaegory_temp(2)))
                    Else
                        Me.add_gather_category.Items.Insert(i + 1, New ListItem(newscaegory_temp(0), newscaegory_temp(1)))
                    End If
                Next
            Catch ex As Exception
                ' Reached when a record has fewer than three fields, including an empty file,
                ' since splitting "" still yields one empty record. Items inserted before the bad
                ' record remain in the list.
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try
        End If
        ' Runs on postbacks too, because ListItem attributes are not kept in view state and would
        ' otherwise be lost.
        Me.DisAbleDropDownListItem(add_gather_category)
    End Sub
    ''' <summary>
    ''' Preview: cw gates each stage in order, so the first failing stage sets its message in
    ''' add_gather_ts and every later stage is skipped.
    ''' </summary>
    Protected Sub add_gather_tobe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_gather_tobe.Click
        Dim cw As Object = True
        ' Or does not short-circuit, so all four fields are read. A category of "False" means the
        ' placeholder or a disabled category.
        If add_gather_name.Text = "" Or add_gather_category.Text = "False" Or add_gather_writer.Text = "" Or add_gather_count.Text = "" Then
            cw = False
            add_gather_ts.Text = "采集规则名称,采集文章类别,设置文章作者,设置文章点击项不能为空，请修正后重试！"
        End If
        Dim html As String
        If cw = True Then
            html = getpage(add_gather_listurl.Text, add_gather_utf.Text)     '获取当前页面源代码
            If html = "" Then
                cw = False
                add_gather_ts.Text = "获取不到目标网站HTML代码，请检查【文章目录地址】【目标网站编码】！"
            End If
        End If
        Dim matchs
        If cw = True Then
            '' 依据用户指定的信息筛选目录HTML代码
            Dim ms As Match = Regex.Match(html, add_gather_liststart.Text & "([\s\S]*?)" & add_gather_listend.Text, RegexOptions.IgnoreCase)        '先筛选出所要的目录列表代码    
            If ms.Length = 0 Then
                cw = False
                add_gather_ts.Text = "筛选不到目录列表代码，请检查【目录起点标识】【目录终点标识】！"
            End If
            ''匹配当前页面中超链接
            If cw = True Then
                ' The configured path becomes pattern text inside href="...", which lets it hold
                ' wildcards. Every match is collected, but only the first is used below.
                matchs = Regex.Matches(ms.Groups.Item(1).Value, "href=" & """" & add_gather_texturl.Text & """", RegexOptions.IgnoreCase)    '获取页面中所有指定字符的超链接
                If matchs.count = 0 Then
                    cw = False
                    add_gather_ts.Text = "获取不到文章目录超链接，请检查【文章正文域名】【文章正文路径】！"
                End If
            End If
        End If
        '开始准备数据
        Dim text_url As String
        Dim text_html As String
        Dim text_title As String
        Dim text_text As String
        If cw = True Then
            text_url = Regex.Replace(matchs.Item(0).value, "href=", "", RegexOptions.IgnoreCase).Replace("""", "")
            If text_url.Contains(add_gather_textcom.Text) = False Then
                If text_url.IndexOf("/") = 0 Then
                    text_url = add_gather_textcom.Text & text_url
                Else
                    text_url = add_gather_textcom.Text & "/" & text_url
                End If
            End If
            text_html = getpage(text_url, add_gather_utf.Text)
            If text_html = "" Then
                cw = False
                add_gather_ts.Text = "获取不到文章正文页HTML代码，请检查【目录起点标识】【目录终点标识】！"
            End If
        End If
        If cw = True Then
            ' When the markers do not match, Groups(1).Value is "", so the empty check below also
            ' covers a failed match. Only the title goes through LoseHtml; the body keeps its
            ' markup.
            text_title = ubb.LoseHtml(Regex.Match(text_html, add_gather_titlestart.Text & "([\s\S]*?)" & add_gather_titleend.Text, RegexOptions.IgnoreCase).Groups.Item(1).Value)    '新闻标题
            If text_title = "" Then
                cw = False
                add_gather_ts.Text = "获取不到文章标题，请检查【标题起点标识】【标题终点标识】！"
            End If
        End If
        If cw = True Then
            text_text = Regex.Match(text_html, add_gather_textstart.Text & "([\s\S]*?)" & add_gather_textend.Text, RegexOptions.IgnoreCase).Groups.Item(1).Value '新闻正文
            If text_text = "" Then
                cw = False
                add_gather_ts.Text = "获取不到文章正文，请检查【正文起点标识】【正文终点标识】！"
            End If
        End If
        If cw = True Then
            Try
                '先进行HTML标签处理
                Dim replacestring() As String = add_gather_replacestring.Text.Split(New Char() {"|"c})
                Dim i As Integer
                For i = 0 To replacestring.Length - 1
                    If replacestring(i) <> "" Then
                        text_text = Regex.Replace(text_text, replacestring(i), add_gather_replacesdiytring.Text, RegexOptions.IgnoreCase)   '自定义处理
                    End If
                Next
                Dim n As Integer
                For n = 0 To add_gather_replacehtml.Items.Count - 1
                    If add_gather_replacehtml.Items.Item(n).Selected = True Then
                        text_text = Regex.Replace(text_text, add_gather_replacehtml.Items.Item(n).Value, "", RegexOptions.IgnoreCase)   '自定HTML标签处理
                    End If
                Next
                If add_gather_newscreate.Text <> "False" Then
                    ' Reads the first row of wn_pz. The stored text holds find,replace pairs
                    ' separated by '|'.
                    Dim pz_gatherreplace As String = ubb.tables("select top 1 pz_gatherreplace from wn_pz").rows(0).item("pz_gatherreplace")
                    If pz_gatherreplace <> "" Then
                        Dim mystring As String = pz_gatherreplace
                        Dim mystringarr() As String = mystring.Split(New Char() {"|"c})
                        Dim k As Integer
                        For k = 0 To mystringarr.Length - 1
                            Try
                                ' The inner Try means a malformed pair, such as one without a
                                ' comma (realarr(1) out of range), is skipped without stopping the
                                ' others. Contains is a literal case-sensitive test, but the
                                ' replace itself is a case-insensitive regex.
                                Dim realarr() As String = mystringarr(k).Split(New Char() {","c})
                                If add_gather_newscreate.Text = "Title" Then
                                    If text_title.Contains(realarr(0)) Then
                                        text_title = Regex.Replace(text_title, realarr(0), realarr(1), RegexOptions.IgnoreCase)
                                    End If
                                ElseIf add_gather_newscreate.Text = "Text" Then
                                    If text_text.Contains(realarr(0)) Then
                                        text_text = Regex.Replace(text_text, realarr(0), realarr(1), RegexOptions.IgnoreCase)
                                    End If
                                ElseIf add_gather_newscreate.Text = "Ever" Then
                                    If text_title.Contains(realarr(0)) Then
                                        text_title = Regex.Replace(text_title, realarr(0), realarr(1), RegexOptions.IgnoreCase)
                                    End If
                                    If text_text.Contains(realarr(0)) Then
                                        text_text = Regex.Replace(text_text, realarr(0), realarr(1), RegexOptions.IgnoreCase)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    End If
                End If
                ' On success the title goes to the label and the body is wrapped in the top and
                ' foot strings. The save button is enabled only here and disabled again when
                ' replacement fails.
                add_gather_ts.Text = text_title
                gather_text_text.Text = add_gather_addstringfortop.Text & text_text & add_gather_addstringforfoot.Text
                gather_ok.Enabled = True
            Catch ex As Exception
                add_gather_ts.Text = "自定义内容替换有误，请检查【查找正文字符】【替换自定字符】！"
                gather_ok.Enabled = False
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Saves the rule as entered; it neither reruns the preview nor checks the required fields
    ''' again.
    ''' </summary>
    Protected Sub gather_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gather_ok.Click
        ' htmlarr(0) collects every item's Selected flag and htmlarr(1) the values of the checked
        ' items. They are joined as "flags|values"; for example, three items with only the second
        ' checked give "False,True,False|" followed by the second value.
        Dim htmlarr(1) As String
        ' Text is the first selected item's value, so this branch runs only when something is
        ' checked, which keeps htmlarr(1) non-empty for Remove. When nothing is checked,
        ' htmlarr(0) stays Nothing and concatenates as an empty string.
        If add_gather_replacehtml.Text <> "" Then
            For i As Integer = 0 To add_gather_replacehtml.Items.Count - 1
                htmlarr(0) = htmlarr(0) & "," & add_gather_replacehtml.Items.Item(i).Selected
                If add_gather_replacehtml.Items.Item(i).Selected = True Then
                    htmlarr(1) = htmlarr(1) & "," & add_gather_replacehtml.Items.Item(i).Value
                End If
            Next
            htmlarr(0) = htmlarr(0).Remove(0, 1) & "|" & htmlarr(1).Remove(0, 1)
        End If
        ' The 22 columns and 22 values pair up by position, so adding or moving a field means
        ' editing both lists in the same order. The top and foot strings go through ubb.nbb, while
        ' all other fields go through sqlsafe.
        ubb.sql_execute("insert into wn_new_caiji( new_caiji_name, new_caiji_flei, new_caiji_paihang, new_caiji_Author, new_caiji_verify, new_caiji_pl, new_caiji_charset, new_caiji_com, new_caiji_newtablesurl, new_caiji_newtablestop, new_caiji_newtablesfoot, new_caiji_newtexturl, new_caiji_newbttop, new_caiji_newbtfoot, new_caiji_newnrtop, new_caiji_newnrfoot, new_caiji_newnrold, new_caiji_newnrnew, new_caiji_newnrdelete,new_caiji_addstringtop,new_caiji_addstringfoot,new_caiji_newscreate)" & _
         "values('" & sqlsafe(add_gather_name.Text) & "','" & sqlsafe(add_gather_category.Text) & "','" & sqlsafe(add_gather_count.Text) & "','" & sqlsafe(add_gather_writer.Text) & "','" & sqlsafe(add_gather_newsshenghe.Text) & "','" & sqlsafe(add_gather_newspl.Text) & "','" & sqlsafe(add_gather_utf.Text) & "','" & sqlsafe(add_gather_textcom.Text) & "','" & sqlsafe(add_gather_listurl.Text) & "','" & sqlsafe(add_gather_liststart.Text) & "','" & sqlsafe(add_gather_listend.Text) & "','" & sqlsafe(add_gather_texturl.Text) & "','" & sqlsafe(add_gather_titlestart.Text) & "','" & sqlsafe(add_gather_titleend.Text) & "','" & sqlsafe(add_gather_textstart.Text) & "','" & sqlsafe(add_gather_textend.Text) & "','" & sqlsafe(add_gather_replacestring.Text) & "','" & sqlsafe(add_gather_replacesdiytring.Text) & "','" & sqlsafe(htmlarr(0)) & "','" & ubb.nbb(add_gather_addstringfortop.Text) & "','" & ubb.nbb(add_gather_addstringforfoot.Text) & "','" & sqlsafe(add_gather_newscreate.Text) & "')")
        add_gather_ts.Text = "恭喜！采集规则保存成功！"
    End Sub
End Class
