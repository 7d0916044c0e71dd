Imports System.Text.RegularExpressions

Partial Public Class web_js_web_diyclass
    Inherits System.Web.UI.Page
    Dim ubb As New functionubb
    ''' <summary>
    ''' diyclass_table holds the content rows picked in Page_Load, and diyclass_mdb holds the
    ''' wn_diyclass configuration, of which only Rows(0) is ever read. replace_sing and random_sql
    ''' read both, so Page_Load must fill diyclass_mdb before either runs and diyclass_table before
    ''' replace_sing runs.
    ''' </summary>
    Dim diyclass_table, diyclass_mdb As DataTable
    ''' <summary>
    ''' Output built by Page_Load: raw markup when way=aspx, otherwise a single document.write
    ''' statement. It stays empty when no configuration row or no content row is found.
    ''' </summary>
    Public news_string As String = ""
    Dim diyclass_sql As String = ""

    ''' <summary>
    ''' Fills template c with values from row `line` of diyclass_table, using the column set that
    ''' table_name selects. Every token is the token text plus the suffix c_ct plus "]". With c_ct
    ''' "" the token is "[标题]", and with c_ct "2" it is "[标题2]", which lets one template address
    ''' several rows. Tokens this call does not match stay in c and are stripped later by Page_Load.
    ''' </summary>
    Public Function replace_sing(ByVal c As String, ByVal line As Integer, ByVal table_name As String, ByVal c_ct As String, ByVal timesing As String) As String
        Select Case table_name
            Case "wn_new"
                c = c.Replace("[标题" & c_ct & "]", diyclass_table.Rows(line).Item("new_bt"))
                c = c.Replace("[作者" & c_ct & "]", diyclass_table.Rows(line).Item("new_Author"))
                c = c.Replace("[时间" & c_ct & "]", ubb.tostring_time(diyclass_table.Rows(line).Item("new_shijian"), timesing))
                c = c.Replace("[点击" & c_ct & "]", diyclass_table.Rows(line).Item("new_paihang"))
                ' Content is passed through ubb.LoseHtml only when the configuration column equals
                ' "True". Otherwise the stored content is inserted as it is.
                If diyclass_mdb.Rows(0).Item("class_LoseHtml") = "True" Then
                    c = c.Replace("[内容" & c_ct & "]", ubb.LoseHtml(diyclass_table.Rows(line).Item("new_nr")))
                Else
                    c = c.Replace("[内容" & c_ct & "]", diyclass_table.Rows(line).Item("new_nr"))
                End If
                ' URLs are made absolute from the current request's host plus the ubb.url()
                ' prefix. This keeps them valid when the output is written into a page served from
                ' another path.
                c = c.Replace("[图片" & c_ct & "]", "http://" & Request.Url.Authority & ubb.url() & "file_newsimages/" & diyclass_table.Rows(line).Item("new_image"))
                ' [链接] becomes only an opening anchor; the matching [/链接] is turned into "</a>" at
                ' the end of this method. ubb.a_control_href gets both the stored new_url and the
                ' default news_text.aspx address, and the choice between them is made inside it.
                c = c.Replace("[链接" & c_ct & "]", "<a href=""" & ubb.a_control_href(diyclass_table.Rows(line).Item("new_url"), "http://" & Request.Url.Authority & ubb.url() & "news_text.aspx?new_id=" & diyclass_table.Rows(line).Item("new_id")) & """ target=""_blank"">")
                c = c.Replace("[链接字符" & c_ct & "]", ubb.a_control_href(diyclass_table.Rows(line).Item("new_url"), "http://" & Request.Url.Authority & ubb.url() & "news_text.aspx?new_id=" & diyclass_table.Rows(line).Item("new_id")))
                ' Runs one extra query per row to look up the category title by new_flei, reading
                ' the first row of the result.
                c = c.Replace("[分类名称" & c_ct & "]", ubb.tables("select new_lei_bt from wn_new_lei where new_lei_id=" & diyclass_table.Rows(line).Item("new_flei")).rows(0).item("new_lei_bt"))
                c = c.Replace("[附加类别" & c_ct & "]", diyclass_table.Rows(line).Item("new_catgory"))
                If c.Contains("[附加表单" & c_ct) Then
                    ' Finds every "[附加表单{c_ct},name]" token, matching non-greedily up to the first
                    ' "]". For example, with c_ct "2" the token "[附加表单2,size]" yields oname
                    ' "size". The whole token is then replaced with ubb.news_annex_item for this
                    ' row's new_id and that name.
                    Dim o As Object = Regex.Matches(c, "\[附加表单" & c_ct & ",(.*?)\]", RegexOptions.IgnoreCase)
                    Dim s, oname As String
                    For n = 0 To o.count - 1
                        ' Only the text between the first and second comma is kept as the name,
                        ' with any "]" removed.
                        oname = o.item(n).value.split(",")(1).replace("]", "")
                        s = o.item(n).value
                        c = c.Replace(s, ubb.news_annex_item(diyclass_table.Rows(line).Item("new_id"), oname))
                    Next
                End If
                c = c.Replace("[附加表单" & c_ct & "-选项名称]", diyclass_table.Rows(line).Item("new_catgory"))
            Case "wn_cp"
                c = c.Replace("[标题" & c_ct & "]", diyclass_table.Rows(line).Item("cp_name"))
                c = c.Replace("[成色" & c_ct & "]", diyclass_table.Rows(line).Item("cp_cs"))
                c = c.Replace("[货号" & c_ct & "]", diyclass_table.Rows(line).Item("cp_hh"))
                c = c.Replace("[图片" & c_ct & "]", "http://" & Request.Url.Authority & ubb.url() & "file_shopimages/" & diyclass_table.Rows(line).Item("cp_image"))
                ' A cp_yf of "0" shows the fixed text 卖家承担运费 in place of an amount.
                If diyclass_table.Rows(line).Item("cp_yf") = "0" Then
                    c = c.Replace("[运费" & c_ct & "]", "卖家承担运费")
                Else
                    c = c.Replace("[运费" & c_ct & "]", diyclass_table.Rows(line).Item("cp_yf"))
                End If

                ' When cp_tj equals lowercase "true", the price shown is cp_tjjg; otherwise it is
                ' cp_jg.
                If diyclass_table.Rows(line).Item("cp_tj") = "true" Then
                    c = c.Replace("[价格" & c_ct & "]", diyclass_table.Rows(line).Item("cp_tjjg"))
                Else
                    c = c.Replace("[价格" & c_ct & "]", diyclass_table.Rows(line).Item("cp_jg"))
                End If

                If diyclass_mdb.Rows(0).Item("class_LoseHtml") = "True" Then
                    c = c.Replace("[内容" & c_ct & "]", ubb.LoseHtml(diyclass_table.Rows(line).Item("cp_nr")))
                Else
                    c = c.Replace("[内容" & c_ct & "]", diyclass_table.Rows(line).Item("cp_nr"))
                End If
                ' [购买] opens a link to Shop_Goods.aspx, while [链接] and [链接字符] point to
                ' shop_text.aspx. [/购买] and [/链接] are both closed with "</a>" at the end.
                c = c.Replace("[购买" & c_ct & "]", "<a href=""" & ubb.a_control_href(diyclass_table.Rows(line).Item("cp_shop_url"), "http://" & Request.Url.Authority & ubb.url() & "Shop_Goods.aspx?cp_id=" & diyclass_table.Rows(line).Item("cp_id")) & """ target=""_blank"">")
                c = c.Replace("[链接" & c_ct & "]", "<a href=""" & ubb.a_control_href(diyclass_table.Rows(line).Item("cp_shop_url"), "http://" & Request.Url.Authority & ubb.url() & "shop_text.aspx?cp_id=" & diyclass_table.Rows(line).Item("cp_id")) & """ target=""_blank"">")
                c = c.Replace("[链接字符" & c_ct & "]", ubb.a_control_href(diyclass_table.Rows(line).Item("cp_shop_url"), "http://" & Request.Url.Authority & ubb.url() & "shop_text.aspx?cp_id=" & diyclass_table.Rows(line).Item("cp_id")))
            Case "wn_wz"
                c = c.Replace("[标题" & c_ct & "]", diyclass_table.Rows(line).Item("wz_bt"))
                ' wz_image is appended directly after the host, without the ubb.url() prefix used
                ' by the other image tokens.
                c = c.Replace("[图片" & c_ct & "]", "http://" & Request.Url.Authority & diyclass_table.Rows(line).Item("wz_image"))
                If diyclass_mdb.Rows(0).Item("class_LoseHtml") = "True" Then
                    c = c.Replace("[内容" & c_ct & "]", ubb.LoseHtml(diyclass_table.Rows(line).Item("wz_nr")))
                Else
                    c = c.Replace("[内容" & c_ct & "]", diyclass_table.Rows(line).Item("wz_nr"))
                End If
                c = c.Replace("[链接" & c_ct & "]", "<a href=""http://" & Request.Url.Authority & ubb.url() & "information.aspx?wz_id=" & diyclass_table.Rows(line).Item("wz_id") & """ target=""_blank"">")
                c = c.Replace("[链接字符" & c_ct & "]", "http://" & Request.Url.Authority & ubb.url() & "information.aspx?wz_id=" & diyclass_table.Rows(line).Item("wz_id"))
            Case "wn_nav"
                ' Navigation links take their target attribute from the row's n_open value.
                c = c.Replace("[链接" & c_ct & "]", "<a href=""" & diyclass_table.Rows(line).Item("n_url") & """ target=""" & diyclass_table.Rows(line).Item("n_open") & """>")
                c = c.Replace("[链接字符" & c_ct & "]", diyclass_table.Rows(line).Item("n_url"))
                c = c.Replace("[导航" & c_ct & "]", diyclass_table.Rows(line).Item("n_bt"))
                Dim s As String = ""
                ' Loads the child items whose n_fid equals this row's n_id, ordered by n_px. Each
                ' child i fills indexed tokens such as "[子导航{c_ct}|i]". All children joined in
                ' order then replace "[子导航{c_ct}]". Example: with c_ct "" and two children,
                ' "[子导航|0]" and "[子导航|1]" each get one title, and "[子导航]" gets both anchors.
                Dim dt_child As DataTable = ubb.tables("select n_url,n_bt,n_open from wn_nav where n_fid=" & diyclass_table.Rows(line).Item("n_id") & " order by n_px asc")
                For i = 0 To dt_child.Rows.Count - 1
                    s = s & "<a href=""" & dt_child.Rows(i).Item("n_url") & """ target=""" & dt_child.Rows(i).Item("n_open") & """>" & dt_child.Rows(i).Item("n_bt") & "</a>"
                    c = c.Replace("[子链接" & c_ct & "|" & i & "]", "<a href=""" & dt_child.Rows(i).Item("n_url") & """ target=""" & dt_child.Rows(i).Item("n_open") & """>")
                    c = c.Replace("[子链接字符" & c_ct & "|" & i & "]", dt_child.Rows(i).Item("n_url"))
                    c = c.Replace("[子导航" & c_ct & "|" & i & "]", dt_child.Rows(i).Item("n_bt"))
                Next
                c = c.Replace("[子导航" & c_ct & "]", s)
            Case "news_category"
                c = c.Replace("[标题" & c_ct & "]", diyclass_table.Rows(line).Item("new_lei_bt"))
                c = c.Replace("[链接" & c_ct & "]", "<a href=""http://" & Request.Url.Authority & ubb.url() & "news_tables.aspx?new_lei=" & diyclass_table.Rows(line).Item("new_lei_id") & """ target=""_blank"">")
                c = c.Replace("[链接字符" & c_ct & "]", "http://" & Request.Url.Authority & ubb.url() & "news_tables.aspx?new_lei=" & diyclass_table.Rows(line).Item("new_lei_id"))
            Case "shop_category"
                c = c.Replace("[标题" & c_ct & "]", diyclass_table.Rows(line).Item("cp_lei_bt"))
                c = c.Replace("[链接" & c_ct & "]", "<a href=""http://" & Request.Url.Authority & ubb.url() & "shop_tables.aspx?cp_lei=" & diyclass_table.Rows(line).Item("cp_lei_id") & """ target=""_blank"">")
                c = c.Replace("[链接字符" & c_ct & "]", "http://" & Request.Url.Authority & ubb.url() & "shop_tables.aspx?cp_lei=" & diyclass_table.Rows(line).Item("cp_lei_id"))

                Dim s As String = ""
                ' Same child expansion as for navigation, but only for subcategories whose
                ' cp_lei_verify is '显示', ordered by cp_lei_px. The joined list replaces
                ' "[子标题{c_ct}]".
                Dim dt_child As DataTable = ubb.tables("select cp_lei_id,cp_lei_bt from wn_cp_lei where cp_lei_fid=" & diyclass_table.Rows(line).Item("cp_lei_id") & " and cp_lei_verify='显示' order by cp_lei_px asc")
                For i = 0 To dt_child.Rows.Count - 1
                    s = s & "<a href=""http://" & Request.Url.Authority & ubb.url() & "shop_tables.aspx?cp_lei=" & dt_child.Rows(i).Item("cp_lei_id") & """ target=""_blank"">" & dt_child.Rows(i).Item("cp_lei_bt") & "</a>"
                    c = c.Replace("[子链接" & c_ct & "|" & i & "]", "<a href=""http://" & Request.Url.Authority & ubb.url() & "shop_tables.aspx?cp_lei=" & dt_child.Rows(i).Item("cp_lei_id") & """ target=""_blank"">")
                    c = c.Replace("[子链接字符" & c_ct & "|" & i & "]", "http://" & Request.Url.Authority & ubb.url() & "shop_tables.aspx?cp_lei=" & dt_child.Rows(i).Item("cp_lei_id"))
                    c = c.Replace("[子标题" & c_ct & "|" & i & "]", dt_child.Rows(i).Item("cp_lei_bt"))

                Next
                c = c.Replace("[子标题" & c_ct & "]", s)
            Case "wn_bbs_text"
                ' Forum author, title and category are HTML-encoded before insertion, while the
                ' content follows the class_LoseHtml setting like the other sources.
                c = c.Replace("[作者" & c_ct & "]", Server.HtmlEncode(diyclass_table.Rows(line).Item("bbs_text_user_uid").ToString()))
                c = c.Replace("[标题" & c_ct & "]", Server.HtmlEncode(diyclass_table.Rows(line).Item("bbs_text_title").ToString()))
                c = c.Replace("[附加类别" & c_ct & "]", Server.HtmlEncode(diyclass_table.Rows(line).Item("bbs_text_catgory").ToString()))
                If diyclass_mdb.Rows(0).Item("class_LoseHtml") = "True" Then
                    c = c.Replace("[内容" & c_ct & "]", ubb.LoseHtml(diyclass_table.Rows(line).Item("bbs_text_nr")))
                Else
                    c = c.Replace("[内容" & c_ct & "]", diyclass_table.Rows(line).Item("bbs_text_nr"))
                End If
                c = c.Replace("[时间" & c_ct & "]", ubb.tostring_time(diyclass_table.Rows(line).Item("bbs_text_time"), timesing))
                c = c.Replace("[点击" & c_ct & "]", diyclass_table.Rows(line).Item("bbs_text_click"))
                c = c.Replace("[链接字符" & c_ct & "]", "http://" & Request.Url.Authority & ubb.url() & "BBS_Text.aspx?text_id=" & diyclass_table.Rows(line).Item("bbs_text_id"))
                c = c.Replace("[链接" & c_ct & "]", "<a href=""http://" & Request.Url.Authority & ubb.url() & "BBS_Text.aspx?text_id=" & diyclass_table.Rows(line).Item("bbs_text_id") & """ target=""_blank"">")
        End Select

        ' Closing tags are converted last and for every table_name, so each anchor opened by [链接]
        ' or [购买] can be closed in the template.
        replace_sing = c.Replace("[/购买]", "</a>").Replace("[/链接]", "</a>")
    End Function

    ''' <summary>
    ''' Returns the trailing SQL clause stored in class_sqlsing after passing it through ubb.fnbb.
    ''' The marker 随机显示 in it becomes a random ordering. The id argument is the key column name, so
    ''' for "oledb" the sort key mixes each row's id with a value from Rnd() taken once per call.
    ''' Any other setting uses "order by NEWID()". A clause without the marker is returned
    ''' unchanged.
    ''' </summary>
    Public Function random_sql(ByVal id As String) As String
        Dim s As String = ubb.fnbb(diyclass_mdb.Rows(0).Item("class_sqlsing"))
        If s.Contains("随机显示") Then
            Dim ds As New DataSet
            ' The setting is read from the XML file at ubb.url() & "webconfig" on every call:
            ' column parrot2 of the first row of table "item".
            ds.ReadXml(Web.HttpContext.Current.Server.MapPath(ubb.url() & "webconfig"))

            If ds.Tables("item").Rows(0).Item("parrot2") = "oledb" Then
                s = s.Replace("随机显示", "order by rnd(-(" & id & "+" & Rnd() & "))")
            Else
                s = s.Replace("随机显示", "order by NEWID()")
            End If
        End If
        random_sql = s
    End Function

    ''' <summary>
    ''' Picks the configuration row by the jsno query value when a wn_diyclass row with that
    ''' class_jsnumber exists. Otherwise it falls back to the numeric id. Val turns a missing or
    ''' non-numeric id into 0, giving "class_id=0".
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim where As String
        If ubb.query_string("jsno") <> "" Then
            ' Single quotes in jsno are doubled before the value is placed inside the quoted
            ' literal, both for the count and for the final filter.
            If ubb.scalar("select count(*) from wn_diyclass where class_jsnumber='" & Replace(ubb.query_string("jsno"), "'", "''") & "'") > 0 Then
                where = "class_jsnumber='" & Replace(ubb.query_string("jsno"), "'", "''") & "'"
            Else
                where = "class_id=" & Val(ubb.query_string("id"))
            End If
        Else
            where = "class_id=" & Val(ubb.query_string("id"))
        End If
        ' Only Rows(0) of this result is used afterwards, even if several rows match.
        diyclass_mdb = ubb.tables("select class_code,class_item,class_category,class_count,class_sqlsing,class_LoseHtml,class_config,class_timesing from wn_diyclass where " + where + "")
        If diyclass_mdb.Rows.Count > 0 Then
            ' class_item chooses the source table and columns. class_count becomes the TOP limit,
            ' and random_sql's clause is appended after the WHERE filter.
            Select Case diyclass_mdb.Rows(0).Item("class_item")
                Case "wn_new"
                    ' For 所有类别 an always-true id filter is used, so the " and ..." condition
                    ' appended below still forms valid SQL.
                    If diyclass_mdb.Rows(0).Item("class_category") = "所有类别" Then
                        where = "new_id>0"
                    Else
                        where = ubb.select_newssql(diyclass_mdb.Rows(0).Item("class_category"))
                    End If
                    diyclass_table = ubb.tables("select top " & diyclass_mdb.Rows(0).Item("class_count") & " new_id,new_Author,new_url,new_bt,new_catgory,new_flei,new_image,new_nr,new_paihang,new_shijian from wn_new where " & where & " and new_verify='已审' " & random_sql("new_id"))
                Case "wn_cp"
                    If diyclass_mdb.Rows(0).Item("class_category") = "所有类别" Then
                        where = "cp_id>0"
                    Else
                        ' A product matches the configured category through either cp_flei or
                        ' cp_zlei.
                        where = "(cp_flei='" & diyclass_mdb.Rows(0).Item("class_category") & "' or cp_zlei='" & diyclass_mdb.Rows(0).Item("class_category") & "')"
                    End If
                    diyclass_table = ubb.tables("select top " & diyclass_mdb.Rows(0).Item("class_count") & " cp_id,cp_name,cp_image,cp_tj,cp_jg,cp_tjjg,cp_cs,cp_nr,cp_hh,cp_yf,cp_shop_url from wn_cp where " & where & " and cp_verify='上架'" & random_sql("cp_id"))
                Case "wn_wz"
                    diyclass_table = ubb.tables("select top " & diyclass_mdb.Rows(0).Item("class_count") & " wz_id,wz_bt, wz_image,wz_nr from wn_wz where wz_id>0 " & random_sql("wz_id"))
                Case "wn_nav"
                    diyclass_table = ubb.tables("select top " & diyclass_mdb.Rows(0).Item("class_count") & " n_id,n_bt,n_url,n_open from wn_nav where n_id>0 " & random_sql("n_id"))
                Case "news_category"
                    diyclass_table = ubb.tables("select top " & diyclass_mdb.Rows(0).Item("class_count") & " new_lei_id,new_lei_bt from wn_new_lei where new_lei_id>0 " & random_sql("new_lei_id"))
                Case "shop_category"
                    diyclass_table = ubb.tables("select top " & diyclass_mdb.Rows(0).Item("class_count") & " cp_lei_id,cp_lei_bt from wn_cp_lei where cp_lei_id>0 " & random_sql("cp_lei_id"))
                Case "wn_bbs_text"
                    diyclass_table = ubb.tables("select top " & diyclass_mdb.Rows(0).Item("class_count") & "  bbs_text_id,bbs_text_user_uid,bbs_text_title,bbs_text_catgory,bbs_text_nr,bbs_text_time,bbs_text_click from wn_bbs_text where bbs_text_id>0 " & random_sql("bbs_text_id"))
            End Select
            If diyclass_table.Rows.Count > 0 Then
                ' In "For" mode the template is filled once per row with an empty suffix and the
                ' copies are joined, so tokens carry no index. In every other mode one template is
                ' filled in place, with row l replacing only tokens suffixed with l. Example: with
                ' three rows, "[标题0]/[标题2]" shows the titles of rows 0 and 2.
                If diyclass_mdb.Rows(0).Item("class_config") = "For" Then
                    For l = 0 To diyclass_table.Rows.Count - 1
                        news_string = news_string & replace_sing(diyclass_mdb.Rows(0).Item("class_code"), l, diyclass_mdb.Rows(0).Item("class_item"), "", diyclass_mdb.Rows(0).Item("class_timesing"))
                    Next
                Else
                    news_string = diyclass_mdb.Rows(0).Item("class_code")
                    For l = 0 To diyclass_table.Rows.Count - 1
                        news_string = replace_sing(news_string, l, diyclass_mdb.Rows(0).Item("class_item"), l, diyclass_mdb.Rows(0).Item("class_timesing"))
                    Next
                End If
                ' Removes every remaining bracketed text, non-greedy, including tokens with no
                ' matching row. This also strips any brackets inside inserted data, since it runs
                ' after substitution.
                news_string = Regex.Replace(news_string, "\[.*?\]", "", RegexOptions.IgnoreCase)

                ' way=aspx returns the markup as it is; any other value turns it into one
                ' JavaScript string literal.
                If ubb.query_string("way") = "aspx" Then
                    news_string = ubb.fnbb(news_string)
                Else
                    news_string = ubb.fnbb(news_string)
                    ' Line breaks become spaces so the literal stays on one line.
                    news_string = news_string.Replace(vbCr, " ")
                    news_string = news_string.Replace(vbLf, " ")
                    ' The backslash (code 92) is escaped before the quotes, so the backslashes
                    ' added for " (34) and ' (39) are not doubled again. Example: a"b becomes
                    ' a\"b.
                    news_string = news_string.Replace(Chr(92), Chr(92) & Chr(92))
                    news_string = news_string.Replace(Chr(34), Chr(92) & Chr(34))
                    news_string = news_string.Replace(Chr(39), Chr(92) & Chr(39))
                    news_string = "document.write(""" & news_string & """);"
                End If
            End If
        End If

    End Sub
End Class
