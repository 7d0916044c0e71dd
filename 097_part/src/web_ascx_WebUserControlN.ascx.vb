''' <summary>
''' On load, reads style settings from web_xml/web_css.xml and a parent category id from the new_lei
''' query value, then fetches that category's child rows into news_tb. It fills class_sing with CSS
''' fragments and layout values for the control's markup to use. A layout flag or the row count
''' chooses between a narrow and a wide set of widths, margins and background images, and also sets
''' gg_forint. Any failure along the way sends the visitor to Server_Error.aspx.
''' </summary>
Public Class web_ascx_WebUserControlN
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Public news_tb As DataTable
    Public news_tbs As DataTable
    Public tb_sql As String
    Public news_class As String
    Public gg_int As Integer = 0
    Public gg_ints As Integer = 0
    Public gg_forint As Integer = 4
    Public xml_tables As New DataSet
    ''' <summary>
    ''' Holds eleven slots, 0 to 10: 0 is the background image, 1 the text colour, 2 the side border
    ''' colours, 3 and 4 header images, and 5 to 10 the layout-dependent values.
    ''' </summary>
    Public class_sing(10) As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Only the first row of the "item" table is read below, so a missing table or row
            ' throws and ends in the redirect.
            xml_tables.ReadXml(System.Web.HttpContext.Current.Server.MapPath(ubb.url() + "web_xml/web_css.xml"))
            ' Long.Parse throws on a missing or non-numeric value, which leads to the error page,
            ' so only a parsed number is joined into the SQL text.
            Dim new_lei_fid As Long = Long.Parse(CStr(ubb.query_string("new_lei")))
            tb_sql = "select new_lei_id,new_lei_bt,new_lei_photo from wn_new_lei where new_lei_wz<>'子页小栏目' and new_lei_fid=" & new_lei_fid.ToString() & " order by new_lei_px asc"
            news_tb = ubb.tables(tb_sql)
            ' Each style value falls back to a fixed default when its XML field is an empty
            ' string.
            If xml_tables.Tables("item").Rows(0).Item("css_news_tables2_text") <> "" Then
                class_sing(1) = "color: " & xml_tables.Tables("item").Rows(0).Item("css_news_tables2_text") & ";"
            Else
                class_sing(1) = "color: #bc2d09;"
            End If
            If xml_tables.Tables("item").Rows(0).Item("css_news_tables2_border") <> "" Then
                class_sing(2) = "border-right-color: " & xml_tables.Tables("item").Rows(0).Item("css_news_tables2_border") & ";"
                ' The same colour goes to the right, bottom and left borders; the top border is
                ' not set here.
                class_sing(2) = class_sing(2) & "border-bottom-color: " & xml_tables.Tables("item").Rows(0).Item("css_news_tables2_border") & ";"
                class_sing(2) = class_sing(2) & "border-left-color: " & xml_tables.Tables("item").Rows(0).Item("css_news_tables2_border") & ";"
            Else
                class_sing(2) = "border-right-color: #d4d4d4;"
                class_sing(2) = class_sing(2) & "border-bottom-color: #d4d4d4;"
                class_sing(2) = class_sing(2) & "border-left-color: #d4d4d4;"
            End If
            If xml_tables.Tables("item").Rows(0).Item("css_news_tables_tbimagess") <> "" Then
                class_sing(3) = "background-image: url('" & xml_tables.Tables("item").Rows(0).Item("css_news_tables_tbimagess") & "')" & ";"
            Else
                class_sing(3) = "background-image: url('" + ubb.url() + "web_ascx/web_ascx_inages/img-2.GIF');"
            End If
            If xml_tables.Tables("item").Rows(0).Item("css_news_tables_tbimages") <> "" Then
                class_sing(4) = "background-image: url('" & xml_tables.Tables("item").Rows(0).Item("css_news_tables_tbimages") & "')" & ";"
            Else
                class_sing(4) = "background-image: url('" + ubb.url() + "web_ascx/web_ascx_inages/img-3.GIF');"
            End If
            ' Or evaluates both sides, and either one picks the narrow layout. For example, seven
            ' rows give width 335px even when the flag is "0".
            If ubb.xml_tables("web_config.xml", "pz_news_tbclass2") = "1" Or news_tb.Rows.Count > 6 Then
                class_sing(5) = "width: 335px;"
                class_sing(6) = "margin-left: 1px;"
                class_sing(7) = "11"
                class_sing(8) = "3"
                class_sing(9) = "width: 305px;"
                class_sing(10) = "margin-left: 2px;"
                If xml_tables.Tables("item").Rows(0).Item("css_news_tables2_bgimages") <> "" Then
                    class_sing(0) = "background-image: url('" & xml_tables.Tables("item").Rows(0).Item("css_news_tables2_bgimages") & "')" & ";"
                Else
                    class_sing(0) = "background-image: url('" + ubb.url() + "web_ascx/web_ascx_inages/img-32.GIF');"
                End If
                ' gg_forint becomes 4 in the narrow layout and 2 in the wide one.
                gg_forint = 4
            Else
                class_sing(5) = "width: 675px;"
                class_sing(6) = "margin-left: 3px;"
                class_sing(7) = "22"
                class_sing(8) = "6"
                class_sing(9) = "width: 645px;"
                class_sing(10) = "margin-left: 5px;"
                If xml_tables.Tables("item").Rows(0).Item("css_news_tables2_bgimages2") <> "" Then
                    class_sing(0) = "background-image: url('" & xml_tables.Tables("item").Rows(0).Item("css_news_tables2_bgimages2") & "')" & ";"
                Else
                    class_sing(0) = "background-image: url('" + ubb.url() + "web_ascx/web_ascx_inages/img-73.GIF');"
                End If
                gg_forint = 2
            End If

        Catch ex As Exception
            ' Every exception in the block, including parse, XML and data errors, ends here
            ' without being recorded.
            Response.Redirect(ubb.url() + "Server_Error.aspx")
        End Try
    End Sub
End Class
