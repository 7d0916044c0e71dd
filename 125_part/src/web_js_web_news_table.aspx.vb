Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class web_js_web_news_table
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared helper instance; every query-string read, database call, URL base, date format and
    ''' title-colour helper in Page_Load goes through it.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Rows from the wn_new query in Page_Load; both layouts loop over them.
    ''' </summary>
    Dim news_js_tb As DataTable
    ''' <summary>
    ''' Inline CSS for one row: class_string for the "class_1" list, and class_2_string,
    ''' class_2_ol_string and class_2_ul_string for the outer block, image box and caption of the
    ''' "class_2" image layout.
    ''' </summary>
    Dim class_string, class_2_string, class_2_ol_string, class_2_ul_string As String
    ''' <summary>
    ''' Accumulates the generated HTML markup; it starts empty and is only appended to.
    ''' </summary>
    Public class_codestring As String = ""
    ''' <summary>
    ''' Accumulates the generated image-resize JavaScript, with or without script tags depending on
    ''' "way".
    ''' </summary>
    Public class_jsstring As String = ""
    ''' <summary>
    ''' Source of the numeric suffix added to the generated JavaScript function name.
    ''' </summary>
    Dim Random_int As New Random

    ''' <summary>
    ''' Runs in a fixed order: builds the style strings from query options, resolves the category
    ''' filter, picks the sort order, queries the news rows, emits the resize script, then appends
    ''' the markup for the chosen layout.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The fixed 25px height, matching the 25px line-height and overflow hidden, keeps each row
        ' to one clipped line.
        class_string = "overflow: hidden;" & _
        "width: 100%;" & _
        "height: 25px;"
        ' Every option is switched on only by the exact text "True"; any other value, including an
        ' empty one, leaves that style out.
        If ubb.query_string("news_image") = "True" Then
            class_string = class_string & _
            "background-image: url(" & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_image_url")) & ");" & _
            "padding-left: 15px;" & _
            "background-repeat: no-repeat;" & _
            "background-position: 0px 11px;"
        End If
        If ubb.query_string("news_bottom") = "True" Then
            class_string = class_string & _
            "border-bottom-style: dashed;" & _
            "border-bottom-width: 1px;" & _
            "border-bottom-color: #C0C0C0;"
        End If
        If ubb.query_string("news_weight") = "True" Then
            class_string = class_string & _
            "font-weight: bold;"
        End If
        class_string = class_string & _
        "font-size: 12px;" & _
        "font-family: 宋体, Arial, Helvetica, sans-serif;" & _
        "line-height: 25px;"

        ' The four margin values are taken from the query string in top, right, bottom, left order
        ' and joined with "px". For example, 5, 10, 5 and 0 give "margin: 5px 10px 5px 0px;".
        class_2_string = "margin: " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_margtop")) & "px " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_margright")) & "px " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_margdown")) & "px " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_margleft")) & "px;" & _
        "float: left;" & _
        "width: auto;" & _
        "height: auto;" & _
        "display: inline;"
        ' The image box gets the requested width and height, and the query value is used as a hex
        ' colour for a dashed border after "#".
        class_2_ol_string = "height: " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_height")) & "px;" & _
        "overflow: hidden;" & _
        "width: " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_width")) & "px;" & _
        "border: 1px dashed #" & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_border")) & ";"
        ' The caption under each image is the same width as the image box and is clipped to one
        ' 25px line.
        class_2_ul_string = " height: 25px;" & _
        "overflow: hidden;" & _
        "width: " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_width")) & "px;" & _
        "line-height: 25px;" & _
        "font-size: 12px;" & _
        "font-family: 宋体, Arial, Helvetica, sans-serif;" & _
        "text-align: center;" & _
        "margin-top: 5px;"
        Dim news_id, news_id_sql, news_sort_sql As String
        ' A "jsno" value that matches a row's new_lei_jsnumber replaces news_id with that row's
        ' new_lei_id. With no match, or no jsno, news_id comes straight from the query string.
        ' Apostrophes are doubled before being embedded in the SQL text.
        If ubb.query_string("jsno") <> "" Then
            If ubb.scalar("select count(*) from wn_new_lei where new_lei_jsnumber='" & Replace(ubb.query_string("jsno"), "'", "''") & "'") > 0 Then
                news_id = ubb.tables("select new_lei_id from wn_new_lei where new_lei_jsnumber='" & Replace(ubb.query_string("jsno"), "'", "''") & "'").rows(0).item("new_lei_id")
            Else
                news_id = ubb.query_string("news_id")
            End If
        Else
            news_id = ubb.query_string("news_id")
        End If
        news_id_sql = ""
        ' The value "ever" means no category filter. Any other value is passed to select_newssql,
        ' and the result is wrapped in "and (...)".
        If news_id <> "ever" Then
            news_id_sql = "and (" & ubb.select_newssql(news_id) & ")"
        End If
        ' The default order puts rows with a higher new_top first, then newer new_shijian, with
        ' new_id breaking ties.
        news_sort_sql = "order by new_top desc,new_shijian desc ,new_id desc"
        If ubb.query_string("random") = "True" Then
            Dim webconfig_tb As New DataSet
            ' Reads the site's webconfig XML beside ubb.url(). The parrot2 value in the first
            ' "item" row picks the random-sort syntax.
            webconfig_tb.ReadXml(HttpContext.Current.Server.MapPath(ubb.url() & "webconfig"))
            If webconfig_tb.Tables("item").Rows(0).Item("parrot2") = "oledb" Then
                ' When parrot2 is "oledb", the seed from VB's Rnd (0 to below 1) is added to
                ' new_id and negated. This gives each row its own rnd argument. Otherwise the
                ' query uses NEWID() ordering.
                news_sort_sql = "order by rnd(-(new_id+" & Rnd() & "))"
            Else
                news_sort_sql = "order by NEWID()"
            End If
        End If
        ' Int truncates news_top, so "10.7" gives "top 10"; a non-numeric value makes the
        ' conversion throw. Only rows whose new_verify equals '已审' are selected.
        news_js_tb = ubb.tables("select top " & Int(ubb.query_string("news_top")) & " new_id,new_bt,new_catgory,new_bt_color,new_shijian,new_paihang,new_Author,new_url,new_image from wn_new where new_verify='已审' " & news_id_sql & " " & news_sort_sql & "")
        ' Next(0, 99) yields 0 to 98, and that number is appended to the function name. The
        ' class_2 onload handler must use this same Random_int1 so that it calls the function
        ' defined here.
        Dim Random_int1 As String = Random_int.Next(0, 99).ToString
        ' "way=aspx" wraps the function in its own script element; any other value leaves bare
        ' JavaScript text.
        If ubb.query_string("way") = "aspx" Then
            class_jsstring = class_jsstring & "<SCRIPT language=""javascript"" type=""text/javascript"">"
        End If
        ' The generated function fits an image inside iwidth by iheight without distorting it. It
        ' reloads the image's source into a new Image to read its natural size, and does nothing
        ' while that size is still zero.
        class_jsstring = class_jsstring & "function js_news_imgpx" & Random_int1 & "(ImgD,iwidth,iheight) {"
        class_jsstring = class_jsstring & "var image=new Image();"
        class_jsstring = class_jsstring & "image.src=ImgD.src;"
        class_jsstring = class_jsstring & "if(image.width>0 && image.height>0){"
        ' A wider-or-equal aspect ratio is capped by width. For example, 400x200 in a 100x100 box
        ' gives ratio 2 ≥ 1, so the image becomes 100 wide and 200*100/400 = 50 high.
        class_jsstring = class_jsstring & "if(image.width/image.height>= iwidth/iheight){"
        class_jsstring = class_jsstring & "if(image.width>iwidth){"
        class_jsstring = class_jsstring & "ImgD.width=iwidth;"
        class_jsstring = class_jsstring & "ImgD.height=(image.height*iwidth)/image.width;"
        class_jsstring = class_jsstring & "}else{"
        class_jsstring = class_jsstring & "ImgD.width=image.width;"
        class_jsstring = class_jsstring & "ImgD.height=image.height;"
        class_jsstring = class_jsstring & "}"
        class_jsstring = class_jsstring & "}"
        class_jsstring = class_jsstring & "else{"
        ' Taller images are capped by height instead. For example, 200x400 in a 100x100 box
        ' becomes 50x100. Images already within the limit keep their natural size.
        class_jsstring = class_jsstring & "if(image.height>iheight){"
        class_jsstring = class_jsstring & "ImgD.height=iheight;"
        class_jsstring = class_jsstring & "ImgD.width=(image.width*iheight)/image.height;"
        class_jsstring = class_jsstring & "}else{"
        class_jsstring = class_jsstring & "ImgD.width=image.width;"
        class_jsstring = class_jsstring & "ImgD.height=image.height;"
        class_jsstring = class_jsstring & "}"
        class_jsstring = class_jsstring & "}"
        class_jsstring = class_jsstring & "}"
        class_jsstring = class_jsstring & "}"
        If ubb.query_string("way") = "aspx" Then
            class_jsstring = class_jsstring & "</SCRIPT>"
        End If
        Dim i As Integer
        Dim gettxt_1, time_format As String
        Dim i2 As Integer

        ' Outer container sized from news_width and news_height; it is closed at the end of
        ' Page_Load.
        class_codestring = class_codestring & "<div style=""width: " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_width")) & "px;height: " & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_height")) & "px;overflow: hidden;float: left;display: inline;"">"
        ' news_class selects the layout. A value other than "class_1" or "class_2" produces only
        ' the empty container.
        If ubb.query_string("news_class") = "class_1" Then
            For i = 0 To news_js_tb.Rows.Count - 1
                class_codestring = class_codestring & _
                "<div style=""" & class_string & """>"
                ' Dates use "yyyy-MM-dd HH:mm" unless a non-empty "timesing" format is supplied.
                ' The date is floated right so it sits at the end of the row.
                If ubb.query_string("news_shijian") = "True" Then
                    time_format = "yyyy-MM-dd HH:mm"
                    If ubb.query_string("timesing") <> "" Then
                        time_format = ubb.query_string("timesing")
                    End If
                    class_codestring = class_codestring & "<span  style=""float: right; color: #C0C0C0;font-size: 12px;text-align: center;display: inline; padding-right: 15px;"">" & HttpUtility.HtmlEncode(ubb.tostring_time(news_js_tb.Rows(i).Item("new_shijian"), time_format)) & "</span>"
                End If
                ' The link target comes from a_control_href, given the row's new_url and a
                ' fallback detail-page address built from the request host, ubb.url() and new_id.
                ' The tooltip joins category and title.
                class_codestring = class_codestring & "<a href=""" & ubb.a_control_href(news_js_tb.Rows(i).Item("new_url"), "http://" & Me.Request.Url.Authority & ubb.url() & "news_text.aspx?new_id=" & news_js_tb.Rows(i).Item("new_id")) & """ title=""" & news_js_tb.Rows(i).Item("new_catgory") & news_js_tb.Rows(i).Item("new_bt") & """ target=""_blank"">"
                ' A title colour of exactly "#000000" is treated as the default and replaced by
                ' the news_color query value. Any other stored colour is used as it is.
                If news_js_tb.Rows(i).Item("new_bt_color") = "#000000" Then
                    gettxt_1 = "<font color=""" & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_color")) & """>" & news_js_tb.Rows(i).Item("new_catgory") & news_js_tb.Rows(i).Item("new_bt") & "</font>"
                Else
                    gettxt_1 = "<font color=""" & news_js_tb.Rows(i).Item("new_bt_color") & """>" & news_js_tb.Rows(i).Item("new_catgory") & news_js_tb.Rows(i).Item("new_bt") & "</font>"
                End If
                class_codestring = class_codestring & gettxt_1 & "</a>&nbsp;"
                ' Hit count and author are appended in square brackets, each only when its option
                ' is "True".
                If ubb.query_string("news_paihang") = "True" Then
                    class_codestring = class_codestring & "<span style=""color: #C0C0C0;font-size: 12px;"">[" & news_js_tb.Rows(i).Item("new_paihang") & "]</span>"
                End If
                If ubb.query_string("news_author") = "True" Then
                    class_codestring = class_codestring & "<span style=""color: #C0C0C0;font-size: 12px;"">[" & news_js_tb.Rows(i).Item("new_Author") & "]</span>"
                End If
                class_codestring = class_codestring & "</div>"
            Next
        End If
        ' Each "class_2" item is a floated block holding the image box and a caption.
        If ubb.query_string("news_class") = "class_2" Then
            For i2 = 0 To news_js_tb.Rows.Count - 1
                class_codestring = class_codestring & _
                "<div style=""" & class_2_string & """>"
                class_codestring = class_codestring & _
                "<div style=""" & class_2_ol_string & """>"
                class_codestring = class_codestring & _
                "<table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"">"
                class_codestring = class_codestring & _
                "<tr>"
                ' The table cell is as tall as the image box, so the centred image sits in a
                ' fixed-height area.
                class_codestring = class_codestring & _
                "<td height=""" & HttpUtility.HtmlAttributeEncode(ubb.query_string("news_img_height")) & """ align=""center"">"
                ' With "news_img_control" set to "True", the image is stretched to fixed
                ' attributes. Otherwise the onload handler calls the generated resize function to
                ' keep its proportions. Both use the configured size minus 2; for example, a width
                ' of "120" becomes 118 through VB's string-to-number conversion.
                If ubb.query_string("news_img_control") = "True" Then
                    class_codestring = class_codestring & "<a href=""http://" & Me.Request.Url.Authority & ubb.url() & "news_text.aspx?new_id=" & news_js_tb.Rows(i2).Item("new_id") & """ target=""_blank""><img src=""http://" & Me.Request.Url.Authority & ubb.url() & "file_newsimages/sl/" & news_js_tb.Rows(i2).Item("new_image") & """ alt=""" & news_js_tb.Rows(i2).Item("new_catgory") & news_js_tb.Rows(i2).Item("new_bt") & """ width=""" & ubb.query_string("news_img_width") - 2 & """ height=""" & ubb.query_string("news_img_height") - 2 & """ border=""0""/></a></td>"
                Else
                    class_codestring = class_codestring & "<a href=""http://" & Me.Request.Url.Authority & ubb.url() & "news_text.aspx?new_id=" & news_js_tb.Rows(i2).Item("new_id") & """ target=""_blank""><img src=""http://" & Me.Request.Url.Authority & ubb.url() & "file_newsimages/sl/" & news_js_tb.Rows(i2).Item("new_image") & """ alt=""" & news_js_tb.Rows(i2).Item("new_catgory") & news_js_tb.Rows(i2).Item("new_bt") & """ onload=""javascript:js_news_imgpx" & Random_int1 & "(this," & ubb.query_string("news_img_width") - 2 & "," & ubb.query_string("news_img_height") - 2 & ")"" border=""0""/></a></td>"
                End If
                class_codestring = class_codestring & _
                "</tr>"
                class_codestring = class_codestring & _
                "</table>"
                class_codestring = class_codestring & _
                "</div>"
                ' The caption links like the class_1 rows, but its title text is coloured by
                ' news_bt_color from new_bt_color rather than by the "#000000" check.
                class_codestring = class_codestring & "<div style=""" & class_2_ul_string & """><a href=""" & ubb.a_control_href(news_js_tb.Rows(i2).Item("new_url"), "http://" & Me.Request.Url.Authority & ubb.url() & "news_text.aspx?new_id=" & news_js_tb.Rows(i2).Item("new_id")) & """ title=""" & news_js_tb.Rows(i2).Item("new_catgory") & news_js_tb.Rows(i2).Item("new_bt") & """ target=""_blank"">" & ubb.news_bt_color(news_js_tb.Rows(i2).Item("new_catgory") & news_js_tb.Rows(i2).Item("new_bt"), news_js_tb.Rows(i2).Item("new_bt_color")) & "</a></div>"
                class_codestring = class_codestring & _
                "</div>"
            Next
        End If
        ' Closes the outer container opened before the layout branches.
        class_codestring = class_codestring & _
        "</div>"
    End Sub
End Class
