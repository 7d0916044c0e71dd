''' <summary>
''' Renders a paged list of approved wn_new rows and its pager label, with the page size depending
''' on whether the chosen category is shown as photos. Page_Load reads the new_lei category row to
''' load photo style and grid dimensions, overriding the field defaults. It then builds a WHERE
''' fragment from the sou search term or the category, and sets web_clsaa to "True" or "False". From
''' that and news_tbclass it derives news_tb_int. Finally it fetches one page into news_tb and the
''' total count for web_page, leaving the public fields for the markup to read.
''' </summary>
Public Class web_ascx_WebUserControlO
    Inherits System.Web.UI.UserControl

    Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label

    Public ubb As New functionubb
    Public news_tb As DataTable
    Public news_int, news_tb_int, for_i_int, for_j_int As Integer
    Public web_clsaa As String
    Public new_lei_photo_style As String
    ''' <summary>
    ''' Read once when the control is built; it picks the page-size branch whenever the list is not
    ''' shown as photos.
    ''' </summary>
    Public news_tbclass As String = ubb.xml_tables("web_config.xml", "pz_news_tbclass")
    ''' <summary>
    ''' The three grid defaults apply only when no new_lei is given, since Page_Load overwrites them
    ''' from the category row.
    ''' </summary>
    Public new_photo_width As Integer = 211
    Public new_photo_height As Integer = 211
    Public new_photo_itemcount As Integer = 7

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sql As String
        Dim web_where As String
        Dim web_order As String
        Dim new_class As DataTable = Nothing
        ' Without new_lei, new_class stays Nothing; it is only read again in the branch that also
        ' requires new_lei.
        If ubb.query_string("new_lei") <> "" Then
            new_class = ubb.tables("select top 1 new_lei_photo,new_lei_photo_style from wn_new_lei where new_lei_id=" & CLng(ubb.query_string("new_lei")))
            new_lei_photo_style = new_class.Rows(0)("new_lei_photo_style")
        End If

        Dim strAlbum As DataTable
        If ubb.query_string("new_lei") <> "" Then
            strAlbum = ubb.tables("select new_lei_photo_width,new_lei_photo_height,new_lei_photo_itemcount from wn_new_lei where new_lei_id=" & CLng(ubb.query_string("new_lei")))
            new_photo_width = strAlbum.Rows(0)("new_lei_photo_width")
            new_photo_height = strAlbum.Rows(0)("new_lei_photo_height")
            new_photo_itemcount = strAlbum.Rows(0)("new_lei_photo_itemcount")
        End If
        ' Column list handed to sql_page, not a full query.
        sql = "new_id,new_url,new_image,new_bt,new_catgory,new_bt_color,new_nr,new_top,new_shijian,new_annex"
        web_order = "order by new_top desc,new_shijian desc,new_id desc"
        If ubb.query_string("sou") <> "" Then
            Dim xinlei1 As String = ""
            If ubb.query_string("new_lei") <> "" Then
                xinlei1 = "and new_flei='" & ubb.query_string("new_lei").Replace("'", "''") & "'"
            End If
            ' A term containing "∷" has its filter built by urlrecombination; any other term is
            ' matched with LIKE across five columns after doubling single quotes.
            If ubb.query_string("sou").Contains("∷") Then
                web_where = "and new_verify='已审' " & xinlei1 & " " & ubb.urlrecombination("1")
            Else
                Dim sou As String = ubb.query_string("sou").Replace("'", "''")
                web_where = "and new_verify='已审' " & xinlei1 & " and(new_Author like'%" & sou & "%' or new_catgory like'%" & sou & "%' or new_bt like '%" & sou & "%' or new_nr like '%" & sou & "%' or new_annex like '%" & sou & "%')"
            End If
            web_clsaa = "False"
        Else
            If ubb.query_string("new_lei") = "" Then
                web_where = "and new_verify='已审'"
                web_clsaa = "False"
            Else
                web_where = "and new_verify='已审' and (" & ubb.select_newssql(ubb.query_string("new_lei")) & ")"
                ' A photo category switches the page size to the grid layout below.
                If new_class.Rows(0)("new_lei_photo") = True Then
                    web_clsaa = "True"
                Else
                    web_clsaa = "False"
                End If
            End If
        End If

        If web_clsaa = "True" Then
            If new_lei_photo_style = 0 Then
                ' Style 0 is a grid of rows by 3 columns, e.g. itemcount 7 gives for_i_int 6,
                ' for_j_int 2, so 3 × 7 = 21 items per page.
                for_i_int = new_photo_itemcount - 1
                for_j_int = 2
                news_tb_int = (for_j_int + 1) * (for_i_int + 1)
            ElseIf new_lei_photo_style = 1 Then
                news_tb_int = ubb.xml_tables("web_config.xml", "pz_news_page_class2")
            End If
        Else
            If news_tbclass = "class-0" Then
                news_tb_int = ubb.xml_tables("web_config.xml", "pz_news_page_class0")
            ElseIf news_tbclass = "class-1" Then
                news_tb_int = "96"
                ' For example, a config value of 8 gives for_i_int 7 and 12 × 8 = 96 items per
                ' page.
                for_i_int = ubb.xml_tables("web_config.xml", "pz_news_page_class3") - 1
                for_j_int = 11
                news_tb_int = (for_j_int + 1) * (for_i_int + 1)
            ElseIf news_tbclass = "class-2" Then
                news_tb_int = ubb.xml_tables("web_config.xml", "pz_news_page_class2")
            End If
        End If
        news_int = 0
        news_tb = ubb.tables(ubb.sql_page(news_tb_int, sql, "wn_new", "new_id", ubb.query_string("page_ye"), web_where, web_order, 1))
        ' Uses the same web_where as the page query, so the total matches the filtered list.
        Dim count_int As Integer = ubb.scalar("select count(*) from wn_new where new_id >0 " & web_where)
        ' Page count is ceiling division, e.g. 50 rows at 21 per page gives (50 + 20) \ 21 = 3.
        web_page.Text = ubb.web_page(count_int, (count_int + news_tb_int - 1) \ news_tb_int)
    End Sub
End Class
