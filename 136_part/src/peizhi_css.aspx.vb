' Lets an administrator edit site styling in two stores. The text boxes generate the body and link
' rules in bj_body.css. A pipe-delimited list maps, by position, onto the columns of the first
' item row in web_css.xml. Page_Load fills the boxes by parsing bj_body.css with the same literal
' spellings up_ok_Click writes, so the two must change together. The list can be exported to a
' text box, imported from it, or loaded from a css_document file named in the query string.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Web
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Drawing

Partial Class parrot_admin_peizhi_css
    Inherits System.Web.UI.Page

    Public ubb As New functionubb
    Public tmptb As New DataTable

    Protected Sub up_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_ok.Click
        Dim table As New DataSet
        table.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_config.xml"))
        Dim tb As DataRow = table.Tables("item").Rows(0)
        table.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_config.xml"))

        ' The rule text is joined with vbCr breaks and written in one call; Page_Load reads these
        ' exact spellings back, e.g. 'padding-top: 12px;' gives 12.
        Dim str_text As String = ""
        '创建一个具有多个缓冲，自动刷新的写入流
        Dim SW As StreamWriter = File.CreateText(Server.MapPath(ubb.url() & "web_css/bj_body.css"))


        '向流写入数据，这些数据会自动写入指定的文件中。

        str_text += "body" + vbCr
        str_text += "{" + vbCr
        str_text = str_text + "background-color: " + pz_css_background_color.Text + ";" + vbCr
        str_text = str_text + "background-image: url('" + pz_css_background_image.Text + "');" + vbCr
        ' This line has a space after the colon, while Page_Load's Contains checks use the
        ' spaceless form, so they only see the line chosen below.
        str_text += "background-repeat: no-repeat;" + vbCr
        str_text += "background-position: center 0px;" + vbCr
        str_text = str_text + "padding-top: " + pz_css_padding_top.Text + "px;" + vbCr
        If pz_css_background_attachment.Text = "True" Then
            str_text += "background-attachment:fixed;" + vbCr
        Else
            str_text += "background-attachment:scroll;" + vbCr
        End If

        ' A value outside these four adds no line, leaving the no-repeat above in effect.
        Select Case pz_css_background_repeat.Text
            Case "True"
                str_text += "background-repeat:repeat;" + vbCr
            Case "False"
                str_text += "background-repeat:no-repeat;" + vbCr
            Case "True_x"
                str_text += "background-repeat:repeat-x;" + vbCr
            Case "True_y"
                str_text += "background-repeat:repeat-y;" + vbCr
        End Select
        str_text += "}" + vbCr
        str_text += "a{"
        ' An empty link color falls back to #000000 so the a rule always has a color for
        ' Page_Load's pattern to read.
        If pz_css_a_color.Text = "" Then
            str_text += "color: #000000;"
        Else
            str_text = str_text + "color: " + pz_css_a_color.Text + ";"
        End If
        str_text += "}"
        '写入数据并换行。
        SW.WriteLine(str_text)
        '关闭流
        SW.Close()
        '释放数据流
        SW.Dispose()
        pz_ts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
    End Sub

    Protected Sub up_drok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_drok.Click
        If pz_css_drtext.Text = "" Then
            pz_drts.Text = "输入的样式代码不能为空，请修正后从试！"
        Else
            ' Values fill columns in order, and columns past the last value keep their stored
            ' value. With three columns, 'a|b|c|' splits into four pieces, and the bound check
            ' stops before the empty fourth one.
            Dim id() As String = pz_css_drtext.Text.Split("|"c)
            Dim table As New DataSet
            table.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
            Dim tb As DataRow = table.Tables("item").Rows(0)

            Dim i As Integer
            For i = 0 To id.Length - 1 Step 1
                If i > table.Tables("item").Rows(0).Table.Columns.Count - 1 Then
                    Exit For
                End If
                tb.Item(i) = id(i)
            Next i
            table.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
            pz_drts.Text = "恭喜！文件写入成功，赶快去站点看效果吧！"
        End If
    End Sub

    Protected Sub up_dcok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_dcok.Click
        pz_css_drtext.Text = ""
        Dim table As New DataSet
        table.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        Dim i As Integer
        For i = 0 To table.Tables("item").Rows(0).Table.Columns.Count - 1 Step 1
            ' Every column is followed by a pipe, so a,b,c gives 'a|b|c|', which up_drok_Click
            ' accepts back.
            pz_css_drtext.Text += table.Tables("item").Rows(0).Item(i) & "|"
        Next i
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Only the first load fills the boxes, so postbacks keep what the user typed.
        If IsPostBack = False Then
            Dim sr As New StreamReader(Server.MapPath("../web_css/bj_body.css"), System.Text.Encoding.Default)
            Dim strline As String
            strline = Server.UrlDecode(sr.ReadToEnd)
            sr.Close()
            ' Item(0) throws when a pattern has no match, so each declaration must be present in
            ' the form up_ok_Click writes. The Replace calls strip the literal prefix and suffix
            ' from the whole match.
            pz_css_padding_top.Text = Regex.Matches(strline, "padding-top: (.*?)px;").Item(0).ToString().Replace("padding-top: ", "").Replace("px;", "")
            pz_css_background_color.Text = Regex.Matches(strline, "background-color: (.*?);").Item(0).ToString().Replace("background-color: ", "").Replace(";", "")
            pz_css_background_image.Text = Regex.Matches(strline, "background-image: url\(\'(.*?)\'\);").Item(0).ToString().Replace("background-image: url('", "").Replace("');", "")
            If strline.Contains("background-attachment:fixed") Then
                pz_css_background_attachment.Text = "True"
            Else
                pz_css_background_attachment.Text = "False"
            End If
            ' Order matters: this string is also a prefix of repeat-x and repeat-y, so those later
            ' checks override it. A file with repeat-x first sets True, then True_x.
            If strline.Contains("background-repeat:repeat") Then
                pz_css_background_repeat.Text = "True"
            End If
            If strline.Contains("background-repeat:no-repeat") Then
                pz_css_background_repeat.Text = "False"
            End If
            If strline.Contains("background-repeat:repeat-x") Then
                pz_css_background_repeat.Text = "True_x"
            End If
            If strline.Contains("background-repeat:repeat-y") Then
                pz_css_background_repeat.Text = "True_y"
            End If
            pz_css_a_color.Text = Regex.Matches(strline, "{color: (.*?);").Item(0).ToString().Replace("{color: ", "").Replace(";", "")
        End If

        tmptb.Columns.Add("imagename")
        If Not File.Exists(Server.MapPath(ubb.url() & "css_document")) Then
            Directory.CreateDirectory(Server.MapPath(ubb.url() & "css_document"))
        End If
        Dim fpath As String = Server.MapPath("../css_document")
        Dim file_list As String()
        file_list = Directory.GetFiles(fpath)

        Dim tmpRow As DataRow
        For i As Integer = 0 To file_list.Length - 1 Step 1
            tmpRow = tmptb.NewRow
            tmpRow.ItemArray = New Object() {Path.GetFileName(file_list(i))}
            tmptb.Rows.Add(tmpRow)
        Next i
        data_page.DataSource = tmptb.DefaultView
        data_page.DataBind()

        If ubb.query_string("css_index") = "True" And ubb.query_string("css_name") <> "" Then
            Try
                ' Ending the base with a separator means the prefix test also rejects sibling
                ' folders such as css_document2, not only ../ escapes. A rejected name throws into
                ' the generic catch, which shows the failure alert.
                Dim css_base As String = Path.GetFullPath(fpath).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
                Dim css_file As String = Path.GetFullPath(Path.Combine(css_base, ubb.query_string("css_name")))
                If Not css_file.StartsWith(css_base, StringComparison.OrdinalIgnoreCase) Then
                    Throw New ArgumentException("css_name")
                End If
                Dim sr As New StreamReader(css_file, System.Text.Encoding.Default)
                Dim strline As String
                strline = sr.ReadToEnd()
                sr.Close()
                If strline.Length > 0 Then
                    Dim str1 As String
                    ' All whitespace is removed before splitting, including inside values, so 'a
                    ' b|c' gives 'ab' and 'c'.
                    str1 = Regex.Replace(strline, "\s*", "")
                    Dim id() As String = str1.Split("|"c)

                    Dim table As New DataSet
                    table.ReadXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
                    Dim tb As DataRow = table.Tables("item").Rows(0)

                    Dim i_o As Integer
                    For i_o = 0 To id.Length - 1 Step 1
                        If i_o > table.Tables("item").Rows(0).Table.Columns.Count - 1 Then
                            Exit For
                        End If
                        tb.Item(i_o) = id(i_o)
                    Next i_o
                    table.WriteXml(Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
                    Me.Response.Write("<script>alert('恭喜！样式写入成功，赶快去站点看效果吧！');document.location.href='admin_peizhi_css.aspx';</script>")
                    ' Response.End raises ThreadAbortException; the first Catch rethrows it so the
                    ' generic Catch does not replace the success alert with the failure one.
                    Me.Response.End()
                Else
                    Me.Response.Write("<script>alert('注意：样式写入失败，文件不是有效样式文件');document.location.href='admin_peizhi_css.aspx';</script>")
                    Me.Response.End()
                End If
            Catch ex As System.Threading.ThreadAbortException
                Throw
            Catch ex As Exception
                Me.Response.Write("<script>alert('注意：样式写入失败，文件不是有效样式文件');document.location.href='admin_peizhi_css.aspx';</script>")
                Me.Response.End()
            End Try
        End If
    End Sub
End Class
