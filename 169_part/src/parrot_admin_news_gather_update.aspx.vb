' Edits one saved web-scraping rule from table wn_new_caiji, tests it against the live target
' site, and writes it back. Page_Load fills the category list from an XML-derived text file and
' copies the stored rule row into the form. up_gather_tobe_Click runs the rule end to end: it
' fetches the list page, extracts the first article link, fetches that article and cuts out the
' title and body. It then applies the replacement settings and enables gather_ok only when every
' stage succeeds. gather_ok_Click rebuilds the stored strings and saves them, optionally copying
' two settings to every rule.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text.RegularExpressions
Partial Class parrot_admin_news_gather_update
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Dim sql_commandtext As String
    ''' <summary>
    ''' Field initializers run in declaration order, so ubb is already constructed here. This query
    ''' runs on every request, postbacks included, and is keyed by the numeric id from sql_id.
    ''' </summary>
    Dim gather_table As DataTable = ubb.tables("select * from wn_new_caiji where new_caiji_id=" & sql_id())
    ''' <summary>
    ''' Doubles single quotes so text can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil. Nothing becomes an empty string, which gather_ok_Click relies on when no checkbox
    ''' is selected.
    ''' </summary>
    Private Function sql_text(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Val reads only the leading number of the query value, so "12abc" gives "12". A missing or
    ''' non-numeric id gives "0".
    ''' </summary>
    Private Function sql_id() As String
        Return CStr(Val(ubb.query_string("id")))
    End Function
    ''' <summary>
    ''' Performs a synchronous GET through the COM XMLHTTP object (False means not async) and
    ''' decodes the raw response bytes with bytestobstr. Any failure returns "", which every caller
    ''' treats as "page not fetched".
    ''' </summary>
    Function getpage(ByVal url, ByVal charset)
        Try
            Dim oxmlread = CreateObject("msxml2.xmlhttp")
            With oxmlread
                .open("get", url, False)
                .send()
                getpage = bytestobstr(.responsebody, charset)
            End With
            oxmlread = Nothing
        Catch err As Exception
            getpage = ""
        End Try
    End Function
    ''' <summary>
    ''' Writes the bytes into an ADODB stream in binary mode (type 1, mode 3 read/write), then
    ''' rewinds and switches to text mode (type 2). ADODB allows changing Type only at position 0,
    ''' so the rewind is required before setting the charset and reading the decoded text. Errors
    ''' yield "".
    ''' </summary>
    Function bytestobstr(ByVal body As Object, ByVal charset As String)
        Try
            Dim ostream = CreateObject("adodb.stream")
            With ostream
                .type = 1
                .mode = 3
                .open()
                .write(body)
                .position = 0
                .type = 2
                .charset = charset
                bytestobstr = .readtext()
                .close()
            End With
            ostream = Nothing
        Catch err As Exception
            bytestobstr = ""
        End Try
    End Function
    ''' <summary>
    ''' Disables every item whose value is "False": the prompt item and any category flagged
    ''' "False". ListItem attributes are not kept in view state, so Page_Load calls this on
    ''' postbacks too.
    ''' </summary>
    Sub DisAbleDropDownListItem(ByVal ddl As DropDownList)
        For Each listitem As ListItem In ddl.Items
            If listitem.Value = "False" Then
                listitem.Attributes.Add("disabled", "disabled")
            End If
        Next
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If Not IsPostBack Then
            ' Index 0 is the prompt item, which is why file entries are inserted at a + 1.
            up_gather_category.Items.Insert(0, New ListItem("请选择文章的分类", "False"))
            ' The file holds records separated by "|" with comma fields: 0 is the display text, 1
            ' the value and 2 a flag. "Group,3,False" becomes an item valued "False", so it is
            ' disabled; "News,5,True" gets value "5".
            Dim xml_servers As String = ubb.request_file("../web_xml/news_catgory.xml")
            Dim xml_server() As String = xml_servers.Split("|")
            Try
                For a As Integer = 0 To xml_server.Length - 1
                    Dim xml_server_id As String() = xml_server(a).Split(",")
                    If xml_server_id(2) = "False" Then
                        up_gather_category.Items.Insert(a + 1, New ListItem(xml_server_id(0), xml_server_id(2)))
                    Else
                        up_gather_category.Items.Insert(a + 1, New ListItem(xml_server_id(0), xml_server_id(1)))
                    End If
                Next
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try
            ' Setting Text on the DropDownList selects the item whose value equals the stored
            ' category.
            up_gather_category.Text = gather_table.Rows(0).Item("new_caiji_flei")
            up_gather_name.Text = gather_table.Rows(0).Item("new_caiji_name")
            up_gather_count.Text = gather_table.Rows(0).Item("new_caiji_paihang")
            up_gather_writer.Text = gather_table.Rows(0).Item("new_caiji_Author")
            up_gather_newsshenghe.Text = gather_table.Rows(0).Item("new_caiji_verify")
            up_gather_newspl.Text = gather_table.Rows(0).Item("new_caiji_pl")
            up_gather_utf.Text = gather_table.Rows(0).Item("new_caiji_charset")
            up_gather_textcom.Text = gather_table.Rows(0).Item("new_caiji_com")
            up_gather_listurl.Text = gather_table.Rows(0).Item("new_caiji_newtablesurl")
            up_gather_liststart.Text = gather_table.Rows(0).Item("new_caiji_newtablestop")
            up_gather_listend.Text = gather_table.Rows(0).Item("new_caiji_newtablesfoot")
            up_gather_texturl.Text = gather_table.Rows(0).Item("new_caiji_newtexturl")
            up_gather_titlestart.Text = gather_table.Rows(0).Item("new_caiji_newbttop")
            up_gather_titleend.Text = gather_table.Rows(0).Item("new_caiji_newbtfoot")
            up_gather_textstart.Text = gather_table.Rows(0).Item("new_caiji_newnrtop")
            up_gather_textend.Text = gather_table.Rows(0).Item("new_caiji_newnrfoot")
            up_gather_replacestring.Text = gather_table.Rows(0).Item("new_caiji_newnrold")
            up_gather_replacesdiytring.Text = gather_table.Rows(0).Item("new_caiji_newnrnew")
            ' The stored delete setting has the form "bools|values", as written by
            ' gather_ok_Click. Only the comma-separated booleans are read, matched by index to the
            ' checkbox items: "True,False,True|p1,p3" selects items 0 and 2.
            If gather_table.Rows(0).Item("new_caiji_newnrdelete") <> "" Then
                Dim body() As String = gather_table.Rows(0).Item("new_caiji_newnrdelete").Split("|")
                Dim body_type As String() = body(0).Split(",")
                For a As Integer = 0 To body_type.Length - 1
                    up_gather_replacehtml.Items(a).Selected = CBool(body_type(a))
                Next
            End If
            up_gather_addstringfortop.Text = gather_table.Rows(0).Item("new_caiji_addstringtop")
            up_gather_addstringforfoot.Text = gather_table.Rows(0).Item("new_caiji_addstringfoot")
            up_gather_newscreate.Text = gather_table.Rows(0).Item("new_caiji_newscreate")
        End If
        DisAbleDropDownListItem(up_gather_category)
    End Sub


    Protected Sub up_gather_tobe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_gather_tobe.Click
        ' list is a gate: each stage runs only while it is True. The first failing stage's message
        ' stays in up_gather_ts.
        Dim list As Object = True
        If up_gather_name.Text = "" Or up_gather_category.Text = "False" Or up_gather_writer.Text = "" Or up_gather_count.Text = "" Then
            list = False
            up_gather_ts.Text = "采集规则名称,采集文章类别,设置文章作者,设置文章点击项不能为空，请修正后重试！"
        End If
        Dim html_code As String
        If list = True Then
            html_code = getpage(up_gather_listurl.Text, up_gather_utf.Text)
            If html_code = "" Then
                list = False
                up_gather_ts.Text = "获取不到目标网站HTML代码，请检查【文章目录地址】【目标网站编码】！"
            End If
        End If
        Dim list_url As Object
        Dim html_code_list As Match
        If list = True Then
            ' Start and end markers are inserted as regex text, so metacharacters in them act as
            ' regex. The lazy group takes the shortest span, and a failed match has Length 0.
            html_code_list = Regex.Match(html_code, up_gather_liststart.Text & "([\s\S]*?)" & up_gather_listend.Text, RegexOptions.IgnoreCase)
            If html_code_list.Length = 0 Then
                list = False
                up_gather_ts.Text = "筛选不到目录列表代码，请检查【目录起点标识】【目录终点标识】！"
            End If
        End If
        If list = True Then
            ' The article-path field is a regex fragment placed between href=" and the closing
            ' quote. Only the list section captured above is searched.
            list_url = Regex.Matches(html_code_list.Groups(1).Value, "href=""" & up_gather_texturl.Text & """", RegexOptions.IgnoreCase)
            If list_url.count = 0 Then
                list = False
                up_gather_ts.Text = "获取不到文章目录超链接，请检查【文章正文域名】【文章正文路径】！"
            End If
        End If
        Dim text_url As String
        Dim bodyhtml As String
        Dim title As String
        Dim text As String
        Dim gather As String
        Dim gather_html() As String
        Dim gather_string() As String
        If list = True Then
            ' Only the first matching link is tested. The href= prefix and quotes are stripped to
            ' leave the bare address.
            text_url = Regex.Replace(list_url.item(0).value, "href=", "", RegexOptions.IgnoreCase).Replace("""", "")
            ' A link lacking the configured domain is treated as relative and gets a single slash
            ' between domain and path. Both "/news/1.html" and "news/1.html" become domain +
            ' "/news/1.html".
            If text_url.Contains(up_gather_textcom.Text) = False Then
                If text_url.IndexOf("/") = 0 Then
                    text_url = up_gather_textcom.Text & text_url
                Else
                    text_url = up_gather_textcom.Text & "/" & text_url
                End If

            End If
            bodyhtml = getpage(text_url, up_gather_utf.Text)
            If bodyhtml = "" Then
                list = False
                up_gather_ts.Text = "获取不到文章正文页HTML代码，请检查【目录起点标识】【目录终点标识】！"
            End If
        End If
        If list = True Then
            title = ubb.LoseHtml(Regex.Match(bodyhtml, up_gather_titlestart.Text & "([\s\S]*?)" & up_gather_titleend.Text, RegexOptions.IgnoreCase).Groups(1).Value)
            If title = "" Then
                list = False
                up_gather_ts.Text = "获取不到文章标题，请检查【标题起点标识】【标题终点标识】！"
            End If
        End If
        If list = True Then
            text = Regex.Match(bodyhtml, up_gather_textstart.Text & "([\s\S]*?)" & up_gather_textend.Text, RegexOptions.IgnoreCase).Groups(1).Value
            If text = "" Then
                list = False
                up_gather_ts.Text = "获取不到文章正文，请检查【正文起点标识】【正文终点标识】！"
            End If
        End If
        If list = True Then
            Try
                ' Each non-empty "|" piece is a regex pattern, and every piece is replaced by the
                ' same single replacement text.
                gather_string = up_gather_replacestring.Text.Split("|")
                For a As Integer = 0 To gather_string.Length - 1
                    If gather_string(a) <> "" Then
                        text = Regex.Replace(text, gather_string(a), up_gather_replacesdiytring.Text, RegexOptions.IgnoreCase)
                    End If
                Next
                ' Each checked item's Value is used as a regex whose matches are deleted from the
                ' body.
                For a As Integer = 0 To up_gather_replacehtml.Items.Count - 1
                    If up_gather_replacehtml.Items(a).Selected = True Then
                        text = Regex.Replace(text, up_gather_replacehtml.Items(a).Value, "", RegexOptions.IgnoreCase)
                    End If
                Next
                ' Any value other than "False" applies the site-wide pair list from wn_pz.
                ' "Title", "Text" or "Ever" chooses the title, the body or both. Another value
                ' applies nothing.
                If up_gather_newscreate.Text <> "False" Then
                    gather = ubb.tables("select top 1 pz_gatherreplace from wn_pz").rows(0).item("pz_gatherreplace")
                    If gather <> "" Then
                        gather_html = gather.Split("|")
                        For a As Integer = 0 To gather_html.Length - 1
                            Try
                                ' Pairs are "find,replace". The Contains test is literal, but the
                                ' replace treats b(0) as a regex. A malformed pair is skipped by
                                ' the empty Catch without stopping the others.
                                Dim b As String() = gather_html(a).Split(",")
                                If up_gather_newscreate.Text = "Title" Then
                                    If title.Contains(b(0)) = True Then
                                        title = Regex.Replace(title, b(0), b(1), RegexOptions.IgnoreCase)
                                    End If
                                ElseIf up_gather_newscreate.Text = "Text" Then
                                    If text.Contains(b(0)) = True Then
                                        text = Regex.Replace(text, b(0), b(1), RegexOptions.IgnoreCase)
                                    End If
                                ElseIf up_gather_newscreate.Text = "Ever" Then
                                    If title.Contains(b(0)) = True Then
                                        title = Regex.Replace(title, b(0), b(1), RegexOptions.IgnoreCase)
                                    End If
                                    If text.Contains(b(0)) = True Then
                                        text = Regex.Replace(text, b(0), b(1), RegexOptions.IgnoreCase)
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    End If

                End If
                ' On success the title is shown as the status and the body preview gets the top
                ' and foot strings added. Saving is enabled only by this path.
                up_gather_ts.Text = title
                gather_text_text.Text = up_gather_addstringfortop.Text & text & up_gather_addstringforfoot.Text
                gather_ok.Enabled = True
            Catch ex As Exception
                up_gather_ts.Text = "自定义内容替换有误，请检查【查找正文字符】【替换自定字符】！"
                gather_ok.Enabled = False
            End Try
        End If
    End Sub


    Protected Sub gather_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gather_ok.Click
        ' body(0) becomes the boolean list and body(1) the selected values; they are joined as
        ' "bools|values". Each is built with a leading comma that Remove(0, 1) drops:
        ' ",True,False,True" and ",p1,p3" become "True,False,True|p1,p3".
        Dim body As String() = New String(1) {}
        ' A CheckBoxList's Text is its first selected value, so this block runs only when
        ' something is checked and body(1) is non-empty. Otherwise body(0) stays Nothing and is
        ' saved as "".
        If up_gather_replacehtml.Text <> "" Then
            For a As Integer = 0 To up_gather_replacehtml.Items.Count - 1
                body(0) &= "," & up_gather_replacehtml.Items(a).Selected
                If up_gather_replacehtml.Items(a).Selected = True Then
                    body(1) &= "," & up_gather_replacehtml.Items(a).Value
                End If
            Next
            body(0) = body(0).Remove(0, 1) & "|" & body(1).Remove(0, 1)
        End If
        sql_commandtext = "update wn_new_caiji set new_caiji_name='" & sql_text(up_gather_name.Text) & "', new_caiji_flei='" & sql_text(up_gather_category.Text) & "', new_caiji_paihang='" & sql_text(up_gather_count.Text) & "', new_caiji_Author='" & sql_text(up_gather_writer.Text) & "', new_caiji_verify='" & sql_text(up_gather_newsshenghe.Text) & "', new_caiji_pl='" & sql_text(up_gather_newspl.Text) & "', new_caiji_charset='" & sql_text(up_gather_utf.Text) & "', new_caiji_com='" & sql_text(up_gather_textcom.Text) & "', new_caiji_newtablesurl='" & sql_text(up_gather_listurl.Text) & "', new_caiji_newtablestop='" & sql_text(up_gather_liststart.Text) & "', new_caiji_newtablesfoot='" & sql_text(up_gather_listend.Text) & "', new_caiji_newtexturl='" & sql_text(up_gather_texturl.Text) & "', new_caiji_newbttop='" & sql_text(up_gather_titlestart.Text) & "', new_caiji_newbtfoot='" & sql_text(up_gather_titleend.Text) & "', new_caiji_newnrtop='" & sql_text(up_gather_textstart.Text) & "', new_caiji_newnrfoot='" & sql_text(up_gather_textend.Text) & "', new_caiji_newnrold='" & sql_text(up_gather_replacestring.Text) & "', new_caiji_newnrnew='" & sql_text(up_gather_replacesdiytring.Text) & "', new_caiji_newnrdelete='" & sql_text(body(0)) & "', new_caiji_addstringtop='" & ubb.nbb(up_gather_addstringfortop.Text) & "', new_caiji_addstringfoot='" & ubb.nbb(up_gather_addstringforfoot.Text) & "', new_caiji_newscreate='" & sql_text(up_gather_newscreate.Text) & "'where new_caiji_id=" & sql_id()
        ' When checked, this update has no WHERE clause, so the delete setting is copied to every
        ' rule row. Otherwise only this rule is updated again.
        If up_gather_replacehtml_CheckBox.Checked = True Then
            sql_commandtext &= "▓update wn_new_caiji set new_caiji_newnrdelete='" & sql_text(body(0)) & "'"
        Else
            sql_commandtext &= "▓update wn_new_caiji set new_caiji_newnrdelete='" & sql_text(body(0)) & "' where new_caiji_id=" & sql_id()
        End If
        ' The same all-rows or this-row choice applies to the create-replacement mode.
        If up_gather_newscreate_CheckBox.Checked = True Then
            sql_commandtext &= "▓update wn_new_caiji set new_caiji_newscreate='" & sql_text(up_gather_newscreate.Text) & "'"
        Else
            sql_commandtext &= "▓update wn_new_caiji set new_caiji_newscreate='" & sql_text(up_gather_newscreate.Text) & "' where new_caiji_id=" & sql_id()
        End If
        ' The statements are concatenated with a ▓ separator and passed to ubb.sql_execute as one
        ' string. The success message is set without checking any result.
        ubb.sql_execute(sql_commandtext)
        up_gather_ts.Text = "恭喜！采集规则保存成功！"
    End Sub
End Class
