' Builds an admin form for generating an embeddable news-list script and turns the submitted
' choices into two embed strings. Page_Load fills the category drop-down from the database on the
' first request and writes the class_1 option rows. news_class_SelectedIndexChanged rewrites those
' rows as raw HTML into news_class_strings whenever the layout choice changes. Button1_Click reads
' the rows back through Request.Form by their name attributes, so every name written by the HTML
' builders must match a key read there. The result is one query string, which is placed in a
' script tag in TextBox4 and between EXECUTE markers in TextBox5.
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls

Partial Class parrot_admin_js_news
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' One helper instance is created with each page object and shared by all three handlers:
    ''' Page_Load uses cms_anquan and tables, and the HTML builders and Button1_Click use url as the
    ''' path prefix.
    ''' </summary>
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This call comes before the IsPostBack test, so it runs on every request, including the
        ' postbacks raised by Button1 and news_class.
        ubb.cms_anquan()
        ' Binding only on the first request keeps the user's posted category selection intact on
        ' later postbacks.
        If Not IsPostBack Then
            ' The list shows new_lei_bt as the option text and submits new_lei_id, which
            ' Button1_Click forwards as news_id.
            news_js_lei.DataSource = ubb.tables("select new_lei_bt,new_lei_id from wn_new_lei")
            news_js_lei.DataTextField = "new_lei_bt"
            news_js_lei.DataValueField = "new_lei_id"
            news_js_lei.DataBind()
            ' The placeholder is inserted after DataBind because DataBind replaces the whole item
            ' list, so an earlier insert would be lost; the database rows shift to indexes 1 to n
            ' and the placeholder carries value -1.
            news_js_lei.Items.Insert(0, New ListItem("显示所有分类", "-1"))
            ' The attribute is rendered on the option element, so the browser shows the
            ' placeholder but does not let it be chosen.
            news_js_lei.Items(0).Attributes.Add("disabled", "disabled")

            ' The class_1 rows are written here only when news_class starts out on class_1;
            ' otherwise nothing in this method fills news_class_strings, and it is filled only
            ' once the selection changes.
            If news_class.Text = "class_1" Then
                news_class_strings.Text = "<tr>"
                news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">注释图标：</td>"
                news_class_strings.Text += "<td  class=""wuse12""><label>"
                ' These are plain HTML inputs rather than server controls, so their values reach
                ' the server only as Request.Form entries keyed by name; each radio group posts
                ' "True" or "False", and every group has a default checked.
                news_class_strings.Text += "<input name=""news_image"" type=""radio"" id=""radio"" value=""True"" checked=""checked"" />显示图标"
                news_class_strings.Text += "<input type=""radio"" name=""news_image"" id=""radio2"" value=""False"" />隐藏图标</label></td>"
                news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">分隔虚线：</span></td>"
                news_class_strings.Text += "<td class=""wuse12""><input name=""news_bottom"" type=""radio"" id=""radio3"" value=""True"" checked=""checked"" />显示虚线"
                news_class_strings.Text += "<input type=""radio"" name=""news_bottom"" id=""radio4"" value=""False"" />隐藏虚线 </td>"
                news_class_strings.Text += "</tr>"
                news_class_strings.Text += "<tr>"
                news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">图标路径：</td>"
                news_class_strings.Text += "<td colspan=""3""  class=""wuse12"">"
                news_class_strings.Text += "<span class=""hongse12"">"
                news_class_strings.Text += "<input name=""news_image_url"" type=""text"" class=""lvsetext440x22"" id=""news_image_url"" value=""http://" & Request.Url.Authority & ubb.url & "images/img-10.GIF"" />"
                news_class_strings.Text += "</span><a href=""javascript:img_mappath(this,'news_image_url');"">打开图象库</a></td>"
                news_class_strings.Text += "</tr>"
                news_class_strings.Text += "<tr>"
                news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">字体颜色：</td>"
                news_class_strings.Text += "<td  class=""wuse12"">"
                news_class_strings.Text += "<input name=""news_color"" type=""text"" class=""lvsetext"" id=""news_color"" value=""#000000"" style=""width:100px; height:18px;""/>"
                news_class_strings.Text += "<img border=0 src=""image/Rect.gif"" style=""cursor:pointer;"" onClick=""Getcolor(this,'news_color');"" align=""absmiddle""></td>"
                news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">字体加粗：</span></td>"
                news_class_strings.Text += "<td class=""wuse12""><input name=""news_weight"" type=""radio"" id=""radio7"" value=""True"" />加粗字体"
                news_class_strings.Text += "<input name=""news_weight"" type=""radio"" id=""radio8"" value=""False"" checked=""checked"" />标准字体 </td>"
                news_class_strings.Text += "</tr>"
                news_class_strings.Text += "<tr>"
                news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">时间显示：</td>"
                news_class_strings.Text += "<td  class=""wuse12""><input name=""news_shijian"" type=""radio"" id=""radio5"" value=""True"" checked=""checked"" />显示时间"
                news_class_strings.Text += "<input type=""radio"" name=""news_shijian"" id=""radio6"" value=""False"" />隐藏时间 </td>"
                news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">显示点击：</span></td>"
                news_class_strings.Text += "<td class=""wuse12""><input name=""news_paihang"" type=""radio"" id=""radio9"" value=""True"" checked=""checked"" />显示点击"
                news_class_strings.Text += "<input type=""radio"" name=""news_paihang"" id=""radio10"" value=""False"" />隐藏点击 </td>"
                news_class_strings.Text += "</tr>"
                news_class_strings.Text += "<tr>"
                news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">显示作者：</td>"
                news_class_strings.Text += "<td  class=""wuse12""><input name=""news_author"" type=""radio"" id=""radio11"" value=""True"" />显示作者"
                news_class_strings.Text += "<input name=""news_author"" type=""radio"" id=""radio12"" value=""False"" checked=""checked"" />隐藏作者 </td>"
                news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">时间格式：</td>"
                ' The default is a date-time pattern posted as typed; Button1_Click copies it into
                ' the query without encoding.
                news_class_strings.Text += "<td ><input name=""timesing"" type=""text"" class=""lvsetext150x22"" id=""timesing"" value=""yyyy-MM-dd HH:mm"" /></td>"
                news_class_strings.Text += "</tr>"

            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both embed strings from scratch on each click, reading the shared fields first and
    ''' then only the fields of the selected layout.
    ''' </summary>
    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The leading "?" lets the whole string be appended directly after the .aspx path in both
        ' outputs.
        Dim strings As String = "?"
        ' The category comes from the posted drop-down value rather than from the control, keyed
        ' by the name "news_js_lei".
        strings += "news_id=" & Request.Form("news_js_lei") & "&"
        ' jsno is the only value passed through Server.UrlEncode, so characters such as spaces or
        ' & in it stay inside its own parameter.
        strings += "jsno=" & Server.UrlEncode(Request.Form("jsno")) & "&"
        ' CStr of a Boolean yields "True" or "False", the same spelling the radio groups post.
        strings += "random=" & CStr(news_random.Checked) & "&"
        ' The layout name is sent along so one query string can carry either set of layout fields.
        strings += "news_class=" & news_class.Text & "&"
        strings += "news_width=" & Request.Form("news_width") & "&"
        strings += "news_height=" & Request.Form("news_height") & "&"
        strings += "news_top=" & Request.Form("news_top") & "&"
        ' These keys must match the name attributes written by the class_1 builder; a renamed
        ' input would post nothing under the old key.
        If news_class.Text = "class_1" Then
            strings += "news_image=" & Request.Form("news_image") & "&"
            strings += "news_image_url=" & Request.Form("news_image_url") & "&"
            strings += "news_bottom=" & Request.Form("news_bottom") & "&"
            strings += "news_weight=" & Request.Form("news_weight") & "&"
            ' The "#" is stripped because it would start a URL fragment and cut off the remaining
            ' parameters; for example "#000000" is sent as "000000".
            strings += "news_color=" & Request.Form("news_color").Replace("#", "") & "&"
            strings += "news_shijian=" & Request.Form("news_shijian") & "&"
            strings += "news_paihang=" & Request.Form("news_paihang") & "&"
            strings += "news_author=" & Request.Form("news_author") & "&"
            ' The last class_1 key has no trailing "&", so the string ends cleanly.
            strings += "timesing=" & Request.Form("timesing")
        End If
        ' When news_class is neither class_1 nor class_2, neither block runs and the string ends
        ' with the "&" left after news_top.
        If news_class.Text = "class_2" Then
            strings += "news_img_width=" & Request.Form("news_img_width") & "&"
            strings += "news_img_height=" & Request.Form("news_img_height") & "&"
            strings += "news_img_margleft=" & Request.Form("news_img_margleft") & "&"
            strings += "news_img_margtop=" & Request.Form("news_img_margtop") & "&"
            strings += "news_img_margright=" & Request.Form("news_img_margright") & "&"
            strings += "news_img_margdown=" & Request.Form("news_img_margdown") & "&"
            ' As with news_color, the border colour loses its "#" so that it does not end the
            ' query early.
            strings += "news_img_border=" & Request.Form("news_img_border").Replace("#", "") & "&"
            strings += "news_img_control=" & Request.Form("news_img_control")
        End If
        ' TextBox4 receives an absolute script URL built the same way as the icon default: the
        ' request host, then ubb.url, then web_js/web_news_table.aspx and the query.
        TextBox4.Text = "<script type=""text/javascript"" src=""http://" & Request.Url.Authority & ubb.url & "web_js/web_news_table.aspx" & strings & """></script>"
        ' TextBox5 carries the same relative path and query wrapped in the [!-EXECUTE-| and
        ' |-EXECUTE-!] markers, with no host part.
        TextBox5.Text = "[!-EXECUTE-|web_js/web_news_table.aspx" & strings & "|-EXECUTE-!]"
    End Sub

    ''' <summary>
    ''' Runs on the postback raised by a change to news_class and rebuilds the option rows for the
    ''' newly selected layout.
    ''' </summary>
    Protected Sub news_class_SelectedIndexChanged(sender As Object, e As EventArgs) Handles news_class.SelectedIndexChanged
        ' Assigning with "=" before the appends discards the rows of the previous layout, so
        ' switching between layouts never stacks both sets.
        If news_class.Text = "class_1" Then
            news_class_strings.Text = "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">注释图标：</td>"
            news_class_strings.Text += "<td  class=""wuse12""><label>"
            news_class_strings.Text += "<input name=""news_image"" type=""radio"" id=""radio"" value=""True"" checked=""checked"" />显示图标"
            news_class_strings.Text += "<input type=""radio"" name=""news_image"" id=""radio2"" value=""False"" />隐藏图标</label></td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">分隔虚线：</span></td>"
            news_class_strings.Text += "<td class=""wuse12""><input name=""news_bottom"" type=""radio"" id=""radio3"" value=""True"" checked=""checked"" />显示虚线"
            news_class_strings.Text += "<input type=""radio"" name=""news_bottom"" id=""radio4"" value=""False"" />隐藏虚线 </td>"
            news_class_strings.Text += "</tr>"
            news_class_strings.Text += "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">图标路径：</td>"
            news_class_strings.Text += "<td colspan=""3""  class=""wuse12"">"
            news_class_strings.Text += "<span class=""hongse12"">"
            ' This default is the same absolute path as the one written on the first load.
            news_class_strings.Text += "<input name=""news_image_url"" type=""text"" class=""lvsetext440x22"" id=""news_image_url"" value=""http://" & Request.Url.Authority & ubb.url & "images/img-10.GIF"" />"
            news_class_strings.Text += "</span><a href=""javascript:img_mappath(this,'news_image_url');"">打开图象库</a></td>"
            news_class_strings.Text += "</tr>"
            news_class_strings.Text += "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">字体颜色：</td>"
            news_class_strings.Text += "<td  class=""wuse12"">"
            ' This copy of the class_1 markup matches the one in Page_Load except that the colour
            ' text box itself also has an onClick; edits to these rows must be made in both
            ' places.
            news_class_strings.Text += "<input name=""news_color"" type=""text"" class=""lvsetext"" id=""news_color"" value=""#000000"" style=""width:100px; height:18px;"" onClick=""Getcolor(ColorBG,'news_color');""/>"
            news_class_strings.Text += "<img border=0 src=""image/Rect.gif"" style=""cursor:pointer;"" onClick=""Getcolor(this,'news_color');"" align=""absmiddle""></td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">字体加粗：</span></td>"
            news_class_strings.Text += "<td class=""wuse12""><input name=""news_weight"" type=""radio"" id=""radio7"" value=""True"" />加粗字体"
            news_class_strings.Text += "<input name=""news_weight"" type=""radio"" id=""radio8"" value=""False"" checked=""checked"" />标准字体 </td>"
            news_class_strings.Text += "</tr>"
            news_class_strings.Text += "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">时间显示：</td>"
            news_class_strings.Text += "<td  class=""wuse12""><input name=""news_shijian"" type=""radio"" id=""radio5"" value=""True"" checked=""checked"" />显示时间"
            news_class_strings.Text += "<input type=""radio"" name=""news_shijian"" id=""radio6"" value=""False"" />隐藏时间 </td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">显示点击：</span></td>"
            news_class_strings.Text += "<td class=""wuse12""><input name=""news_paihang"" type=""radio"" id=""radio9"" value=""True"" checked=""checked"" />显示点击"
            news_class_strings.Text += "<input type=""radio"" name=""news_paihang"" id=""radio10"" value=""False"" />隐藏点击 </td>"
            news_class_strings.Text += "</tr>"
            news_class_strings.Text += "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">显示作者：</td>"
            news_class_strings.Text += "<td  class=""wuse12""><input name=""news_author"" type=""radio"" id=""radio11"" value=""True"" />显示作者"
            news_class_strings.Text += "<input name=""news_author"" type=""radio"" id=""radio12"" value=""False"" checked=""checked"" />隐藏作者 </td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">时间格式：</td>"
            news_class_strings.Text += "<td ><input name=""timesing"" type=""text"" class=""lvsetext150x22"" id=""timesing"" value=""yyyy-MM-dd HH:mm"" /></td>"
            news_class_strings.Text += "</tr>"
        End If
        ' The class_2 defaults are 145 for width and height, 5 for each margin and #000000 for the
        ' border colour.
        If news_class.Text = "class_2" Then
            news_class_strings.Text = "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">图片宽度：</td>"
            news_class_strings.Text += "<td  class=""wuse12""><span class=""hongse12"">"
            news_class_strings.Text += "<input name=""news_img_width"" type=""text"" class=""lvsetext150x22"" id=""news_img_width"" value=""145"" />"
            news_class_strings.Text += "</span></td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">图片高度：</span></td>"
            news_class_strings.Text += "<td class=""wuse12""><span class=""hongse12"">"
            news_class_strings.Text += "<input name=""news_img_height"" type=""text"" class=""lvsetext150x22"" id=""news_img_height"" value=""145"" />"
            news_class_strings.Text += "</span></td>"
            news_class_strings.Text += "</tr>"
            news_class_strings.Text += "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">标题间距（左）：</td>"
            ' The id attributes here differ from the names (for example news_img_marginleft
            ' against news_img_margleft); Button1_Click reads by name, so only the name attributes
            ' must match its keys.
            news_class_strings.Text += "<td  class=""wuse12""><input name=""news_img_margleft"" type=""text"" class=""lvsetext50x22"" id=""news_img_marginleft"" value=""5"" /></td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">标题间距（上）：</span></td>"
            news_class_strings.Text += "<td class=""wuse12""><input name=""news_img_margtop"" type=""text"" class=""lvsetext50x22"" id=""news_img_margintop"" value=""5"" /></td>"
            news_class_strings.Text += "</tr>"
            news_class_strings.Text += "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">标题间距（右）：</td>"
            news_class_strings.Text += "<td  class=""wuse12""><input name=""news_img_margright"" type=""text"" class=""lvsetext50x22"" id=""news_img_marginright"" value=""5"" /></td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""wuse12""><span class=""huise12"">标题间距（下）：</span></td>"
            news_class_strings.Text += "<td class=""wuse12""><input name=""news_img_margdown"" type=""text"" class=""lvsetext50x22"" id=""news_img_margindown"" value=""5"" /></td>"
            news_class_strings.Text += "</tr>"
            news_class_strings.Text += "<tr>"
            news_class_strings.Text += "<td height=""30"" align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">边框颜色：</td>"
            news_class_strings.Text += "<td  class=""wuse12""><input name=""news_img_border"" type=""text"" class=""lvsetext"" id=""news_img_border"" value=""#000000"" style=""width:100px; height:18px;""/>"
            news_class_strings.Text += "<img border=0 src=""image/Rect.gif"" style=""cursor:pointer;"" onClick=""Getcolor(this,'news_img_border');"" align=""absmiddle""></td>"
            news_class_strings.Text += "<td align=""center"" bgcolor=""#F6F6F6"" class=""huise12"">图片宽高：</td>"
            ' Both radios share the name news_img_control, so exactly one of "True" or "False" is
            ' posted, with "True" checked by default.
            news_class_strings.Text += "<td class=""wuse12""><input name=""news_img_control"" type=""radio"" id=""radio13"" value=""True"" checked=""checked"" />固定宽高 <input type=""radio"" name=""news_img_control"" id=""radio14"" value=""False"" />智能宽高 </td>"
            news_class_strings.Text += "</tr>"
        End If
    End Sub
End Class
