' Builds a block of product thumbnails as HTML, plus a JavaScript function that fits each image
' into its box, all driven by query-string parameters. Page_Load first turns style_value results
' into inline CSS strings. It then works out the category and filter clause, queries wn_cp, and
' appends script text to class_jsstring and markup to class_codestring. A random suffix in ids
' ties the generated function name to every image's onload call.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Text.RegularExpressions
Imports System.Text.Encoding
Imports System
Imports System.Math
Imports functionubb
Partial Public Class web_js_web_shop_table
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Product rows from the single query in Page_Load; the render loop reads cp_id, cp_name,
    ''' cp_image and cp_shop_url from them.
    ''' </summary>
    Dim shop_js_tb As DataTable
    Public ubb As New functionubb
    ''' <summary>
    ''' Inline CSS for the outer div, each ul item, the h1 image box and the h2 caption. An empty
    ''' style_value yields text such as "width: px".
    ''' </summary>
    Dim div_string As String
    Dim ul_string As String
    Dim h1_string As String
    Dim h2_string As String
    ''' <summary>
    ''' Both strings start empty and grow only through &amp;= during Page_Load.
    ''' </summary>
    Public class_codestring As String = "", class_jsstring As String = ""
    Dim Random_int As New System.Random

    '当页面载入执行
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        div_string = " width: " + style_value("width") + "px;height: " + style_value("height") + "px;overflow: hidden;"
        ul_string = "margin: " + style_value("margintop") + "px " + style_value("marginright") + "px " + style_value("margindown") + "px " + style_value("marginleft") + "px;float: left;padding: 0px;list-style-type: none; display: inline;"
        h1_string = "border: 1px dashed #" + style_value("border") + ";width: " + style_value("imgwidth") + "px;height: " + style_value("imgheight") + "px;overflow: hidden; padding: 0px;margin: 0px;font-weight: normal;font-size: 12px;list-style-type: none;"
        h2_string = "width: " + style_value("imgwidth") + "px;height: 25px;overflow: hidden;font-family: 宋体, Arial, Helvetica, sans-serif;font-size: 12px;line-height: 25px;text-align: center;color: #" + style_value("color") + "; padding: 0px;margin: 0px;font-weight: normal;font-size: 12px;list-style-type: none;"
        Dim shop_lei As String
        ' A jsno value matching a cp_lei_jsnumber replaces the category with that row's cp_lei_id.
        ' With no jsno, or no matching row, the lei parameter is used as given.
        If ubb.query_string("jsno") <> "" Then
            Dim co As Integer = ubb.scalar("select count(*) from wn_cp_lei where cp_lei_jsnumber='" + Replace(Server.UrlDecode(ubb.query_string("jsno")), "'", "''") + "'")
            If co > 0 Then
                shop_lei = ubb.tables("select * from wn_cp_lei where cp_lei_jsnumber='" + Replace(Server.UrlDecode(ubb.query_string("jsno")), "'", "''") + "'").rows(0).item("cp_lei_id")
            Else
                shop_lei = ubb.query_string("lei")
            End If
        Else
            shop_lei = ubb.query_string("lei")
        End If
        Dim shop_tj As String
        ' This test reads lei directly, so lei=all drops the category filter even when jsno
        ' resolved a category.
        If Server.UrlDecode(ubb.query_string("lei")) = "all" Then
            ' The trailing "all" is a marker that every branch below cuts off with Remove(Length -
            ' 3), e.g. "...cp_verify='上架'all" becomes "...cp_verify='上架'".
            shop_tj = "where cp_verify='上架'all"
        Else
            shop_tj = "where (cp_flei='" + Replace(shop_lei, "'", "''") + "' or cp_zlei='" + Replace(shop_lei, "'", "''") + "') and cp_verify='上架'all"
        End If
        If ubb.query_string("where") = "all" Then
            shop_tj = shop_tj.Remove(shop_tj.Length - 3)
        ElseIf Regex.IsMatch(If(ubb.query_string("where"), ""), "^\w+$") Then
            shop_tj = shop_tj.Remove(shop_tj.Length - 3) + " and " + ubb.query_string("where") + "='True'"
        Else
            shop_tj = shop_tj.Remove(shop_tj.Length - 3)
        End If
        Dim shop_sx As String = "order by cp_id desc"
        ' The database kind comes from the webconfig XML under ubb.url(). The oledb branch orders
        ' by rnd seeded with cp_id plus a VB Rnd() value; the other branch uses NEWID().
        If ubb.query_string("random") = "True" Then
            Dim webds As New DataSet
            webds.ReadXml(System.Web.HttpContext.Current.Server.MapPath(ubb.url() + "webconfig"))
            If webds.Tables("item").Rows(0).Item("parrot2") = "oledb" Then
                shop_sx = "order by rnd(-(cp_id+" & Rnd() & "))"
            Else
                shop_sx = "order by NEWID()"
            End If
        End If
        Dim shop_top As String = ubb.query_string("top")
        ' A non-numeric or missing top becomes "0", so the query returns no rows and only the
        ' empty outer div is written.
        If Not Regex.IsMatch(If(shop_top, ""), "^\d+$") Then shop_top = "0"
        shop_js_tb = ubb.tables("select top " + shop_top + " cp_id,cp_name,cp_image,cp_shop_url from wn_cp " + shop_tj + " " + shop_sx + "")
        Dim ids As String
        ' Next(0, 99) gives 0 to 98, appended to the function name so several blocks on one page
        ' get separate functions.
        ids = Random_int.Next(0, 99).ToString
        ' With way=aspx the function is wrapped in script tags; otherwise the bare function text
        ' is emitted.
        If ubb.query_string("way") = "aspx" Then class_jsstring &= "<SCRIPT language=""javascript"" type=""text/javascript"">"
        ' Scales by width when the image is relatively wider than the box, else by height, and
        ' only ever shrinks. Example: 400x200 into 100x100 has ratio 2 ≥ 1, so it becomes 100x50.
        ' A 50x80 image in that box keeps 50x80.
        class_jsstring &= "function js_shop_imgpx" & ids & "(ImgD,iwidth,iheight) {"
        class_jsstring &= "var image=new Image();"
        class_jsstring &= "image.src=ImgD.src;"
        class_jsstring &= "if(image.width>0 && image.height>0){"
        class_jsstring &= "if(image.width/image.height>= iwidth/iheight){"
        class_jsstring &= "if(image.width>iwidth){"
        class_jsstring &= "ImgD.width=iwidth;"
        class_jsstring &= "ImgD.height=(image.height*iwidth)/image.width;"
        class_jsstring &= "}else{"
        class_jsstring &= "ImgD.width=image.width;"
        class_jsstring &= "ImgD.height=image.height;"
        class_jsstring &= "}"
        class_jsstring &= "}"
        class_jsstring &= "else{"
        class_jsstring &= "if(image.height>iheight){"
        class_jsstring &= "ImgD.height=iheight;"
        class_jsstring &= "ImgD.width=(image.width*iheight)/image.height;"
        class_jsstring &= "}else{"
        class_jsstring &= "ImgD.width=image.width;"
        class_jsstring &= "ImgD.height=image.height;"
        class_jsstring &= "}"
        class_jsstring &= "}"
        class_jsstring &= "}"
        class_jsstring &= "}"
        If ubb.query_string("way") = "aspx" Then class_jsstring &= "</SCRIPT>"
        class_codestring &= "<div style=""" + div_string + """>"
        For i As Integer = 0 To shop_js_tb.Rows.Count - 1
            class_codestring &= "<ul style=""" + ul_string + """>"
            class_codestring &= "<h1 style=""" + h1_string + """>"
            class_codestring &= "<table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"">"
            class_codestring &= "<tr>"
            class_codestring &= "<td height=""" + style_value("imgheight") + """ align=""center"">"
            ' Passes cp_shop_url and a shop_text.aspx detail URL, built from the request host, to
            ' a_control_href to get the link. The thumbnail comes from file_shopimages/sl/ and
            ' calls the suffixed fit function with imgwidth and imgheight.
            class_codestring &= "<a href=""" & ubb.a_control_href(shop_js_tb.Rows(i).Item("cp_shop_url"), "http://" + Request.Url.Authority + ubb.url() + "shop_text.aspx?cp_id=" & shop_js_tb.Rows(i).Item("cp_id")) & """ target=""_blank""><img src=""http://" & Request.Url.Authority & ubb.url() & "file_shopimages/sl/" & shop_js_tb.Rows(i).Item("cp_image") & """ alt=""" & shop_js_tb.Rows(i).Item("cp_name") & """ onload=""javascript:js_shop_imgpx" & ids & "(this," & style_value("imgwidth") & "," & style_value("imgheight") & ")"" border=""0""/></a></td>"
            class_codestring &= "</tr>"
            class_codestring &= "</table>"
            class_codestring &= "</h1>"
            class_codestring &= "<h2 style=""" + h2_string + """>" & shop_js_tb.Rows(i).Item("cp_name") & "</h2>"
            class_codestring &= "</ul>"
        Next
        class_codestring &= "</div>"
    End Sub

    '取得用于尺寸和颜色的参数值
    Private Function style_value(ByVal name As String) As String
        Dim v As String = ubb.query_string(name)
        ' Allows only letters, digits, underscore, dot and hyphen. For example "120" passes, while
        ' a missing value or "12px;color" gives "".
        If v Is Nothing OrElse Not Regex.IsMatch(v, "^[\w.-]+$") Then Return ""
        Return v
    End Function

End Class
