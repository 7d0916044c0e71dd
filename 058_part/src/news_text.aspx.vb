' Loads one news record chosen by the numeric new_id query value and fills the page's public
' fields from it. A record whose new_url is not "False" redirects to that URL. Otherwise a
' non-empty category binding text redirects there with the current query string appended. If
' neither redirects, the hit count is bumped and the title, body, author, time, count, image path,
' keywords and description are set. A missing record goes to Server_Error.aspx.
Imports System.Text.RegularExpressions

Partial Class news_text
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public Slogan As String
    Public Keywords As String
    Public Description As String
    Public NewsText As String
    Public NewsAuthor As String
    Public NewsTime As String
    Public NewsTocall As String
    Public NewsImage As String
    Public tb As DataTable
    ' 加载  
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Val reads leading digits, so "12abc" gives 12 and non-numeric input gives 0; the id
        ' therefore always enters the SQL as a number.
        Dim tables As DataTable = ubb.tables("select new_id,new_flei,new_bt,new_catgory,new_url,new_image,new_nr,new_Author,new_shijian,new_paihang,new_keywords,new_description from wn_new where new_id=" & CLng(Val(ubb.query_string("new_id"))))
        tb = tables
        If tables.Rows.Count > 0 Then '判断是否有值'
            If tables.Rows(0).Item("new_url") = "False" Then
                ' Indexes rows(0) directly, so the category row named by new_flei must exist.
                Dim row As String = ubb.tables("select new_lei_binding_text from wn_new_lei where new_lei_id=" & tables.Rows(0).Item("new_flei")).rows(0).item("new_lei_binding_text")
                If row <> "" Then
                    ' Url.Query keeps its leading "?", so "?new_id=5" is carried to the bound page
                    ' unchanged.
                    Response.Redirect(row & Web.HttpContext.Current.Request.Url.Query)
                Else
                    ubb.new_paihang(CStr(CLng(Val(ubb.query_string("new_id"))))) '点击量加1'
                    Slogan = tables.Rows(0).Item("new_catgory") & tables.Rows(0).Item("new_bt") '幻灯片'
                    NewsText = tables.Rows(0).Item("new_nr")                                    '新闻正文'
                    NewsText = Regex.Replace(NewsText, "(\[\!--文章图片--\!\])", "<IMG src=""file_newsimages/" & tables.Rows(0).Item("new_image") & """>", RegexOptions.IgnoreCase) '图片替换'
                    NewsText = Regex.Replace(NewsText, "(\[\!--图片路径--\!\])", "file_newsimages/" & tables.Rows(0).Item("new_image"), RegexOptions.IgnoreCase)               '替换图片路径'
                    ' Runs after the placeholder replacement, so the IMG tag inserted above also
                    ' gets the onload resize, since matching ignores case.
                    NewsText = Regex.Replace(NewsText, "<img", "<img onload=""javascript:resizeimg(this,650,650)""", RegexOptions.IgnoreCase)

                    NewsAuthor = tables.Rows(0).Item("new_Author")        '发布作者'
                    NewsTime = tables.Rows(0).Item("new_shijian")         '发布时间'
                    NewsTocall = tables.Rows(0).Item("new_paihang")       '排号'
                    NewsImage = "file_newsimages/" & tables.Rows(0).Item("new_image")                 '正文图片地址'
                    ' An empty per-article value falls back to the site-wide setting from
                    ' web_config.xml.
                    If tables.Rows(0).Item("new_keywords") = "" Then
                        Keywords = ubb.xml_tables("web_config.xml", "pz_Keywords")                             '关键词'
                    Else
                        Keywords = tables.Rows(0).Item("new_keywords")                                  '关键词'
                    End If
                    If tables.Rows(0).Item("new_description") = "" Then
                        Description = ubb.xml_tables("web_config.xml", "pz_Description")                       '描述'
                    Else
                        Description = tables.Rows(0).Item("new_description")                            '描述'
                    End If
                    ubb.control_ascx() '调用用户控件'
                End If
            Else
                Response.Redirect(tables.Rows(0).Item("new_url"))
            End If
            ' Response.Redirect with one argument ends the request, so this runs only when neither
            ' redirect fired.
            ubb.newslook_Power()                                            '判断权限'
        Else
            Response.Redirect("Server_Error.aspx") '404页面'
        End If
    End Sub
End Class
