Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Web.Security
Imports System.Xml
Imports System.Xml.XPath
Imports System.Text.RegularExpressions
Imports System.Net.Mail

''' <summary>
''' 类名：functionubb
''' 描述：封装各种常用函数
''' </summary>
''' <remarks></remarks>
Public Class functionubb
    ''' <summary>
    ''' 创建函数：数据链接
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function system_conn()
        ' Shared helpers for an ASP.NET site: data access, request parameter filtering,
        ' template-to-control wiring, feature flags and HTML builders. system_conn and system_cmd
        ' pick OLE DB or SQL Server from the webconfig XML located by url(), and sql_execute,
        ' scalar and tables build on them, opening a new connection per call. Request values come
        ' through query_string, which filters them with sqlsing_replace before they reach SQL or
        ' HTML. Page assembly runs in order: replace_code turns [!--Name--] tags into PlaceHolder
        ' markup, and after the page has parsed that markup, control_ascx loads a user control
        ' into each placeholder. Flags read through xml_tables are compared with the exact string
        ' "True".
        Dim dd As New DataSet
        ' The settings file is read from disk on every call; its table "item", row 0, carries the
        ' parrot0 to parrot6 columns that decide the provider and the connection details.
        dd.ReadXml(HttpContext.Current.Server.MapPath(url() + "webconfig"))

        ' Only the exact value "oledb" selects OLE DB; any other value, including an empty one,
        ' falls through to SQL Server.
        If dd.Tables("item").Rows(0)("parrot2") = "oledb" Then
            ' parrot1 is concatenated directly in front of the physical path of parrot0 mapped
            ' under the site root, so parrot1 must end exactly where a data file path is expected
            ' in the connection string.
            system_conn = New System.Data.OleDb.OleDbConnection(dd.Tables("item").Rows(0)("parrot1") & HttpContext.Current.Server.MapPath(url() & dd.Tables("item").Rows(0)("parrot0")))
        Else
            ' Server, user, password and catalog come from parrot3 to parrot6 and are inserted as
            ' they are; the function has no declared type, so callers get an Object and use late
            ' binding such as conn.open().
            system_conn = New System.Data.SqlClient.SqlConnection("data source=" & dd.Tables("item").Rows(0)("parrot3") & ";User ID=" & dd.Tables("item").Rows(0)("parrot4") & ";pwd=" & dd.Tables("item").Rows(0)("parrot5") & ";Initial Catalog=" & dd.Tables("item").Rows(0)("parrot6"))
        End If

    End Function
    ''' <summary>
    ''' 创建函数：创建数据链接
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function system_cmd()
        Dim dd As New DataSet
        dd.ReadXml(HttpContext.Current.Server.MapPath(url() + "webconfig"))

        ' Repeats the same provider test as system_conn so the command type matches the connection
        ' type; callers such as sql_execute and scalar assign one to the other, which needs both
        ' to be OleDb or both SqlClient.
        If dd.Tables("item").Rows(0)("parrot2") = "oledb" Then
            system_cmd = New System.Data.OleDb.OleDbCommand()
        Else
            system_cmd = New System.Data.SqlClient.SqlCommand
        End If

    End Function
    ''' <summary>
    ''' 创建函数：Excel链接函数
    ''' </summary>
    ''' <param name="map"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Excel_conn(ByVal map As String)
        Dim conn As Object
        ' Uses the Jet 4.0 provider with Excel 8.0 extended properties; map must be a physical
        ' file path, not a virtual one.
        conn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & map & "; Extended Properties=""Excel 8.0;""")
        Return conn
    End Function
    ''' <summary>
    ''' 创建函数：Excel构建函数
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Excel_cmd()
        Dim cmd As Object
        ' The command is returned without a connection or text; the caller must set both before
        ' executing it.
        cmd = New System.Data.OleDb.OleDbCommand
        Return cmd
    End Function
    ''' <summary>
    ''' 创建函数：获取用户真实ip
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function truthip()
        ' When the Via header is absent the direct client address is used; otherwise the
        ' X-Forwarded-For header is returned as is, which can hold a comma-separated chain of
        ' addresses or be Nothing if only Via was sent.
        If HttpContext.Current.Request.ServerVariables("HTTP_VIA") Is Nothing Then
            truthip = HttpContext.Current.Request.UserHostAddress
        Else
            truthip = HttpContext.Current.Request.ServerVariables("HTTP_X_FORWARDED_FOR")
        End If
    End Function
    ''' <summary>
    ''' 创建函数：新闻阅读次数增加
    ''' </summary>
    ''' <param name="new_id"></param>
    ''' <remarks></remarks>
    Public Sub new_paihang(ByVal new_id As String)
        ' sql_number parses the id as a Long first, so a non-numeric or missing id throws before
        ' any SQL runs and no counter changes.
        Call sql_execute("update wn_new set new_paihang=new_paihang+1 where new_id=" & sql_number(new_id))
    End Sub
    ''' <summary>
    ''' 创建函数：广告系统 x-调用类,y-id调用样式类,z-调用的样式附加属性)
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function guanguao(ByVal x As String, ByVal y As String, ByVal z As String) As String
        Dim conn As Object = system_conn()
        ' VB treats Nothing and "" as equal under =, so the non-short-circuit Or never throws
        ' here; an empty x leaves x as "" and no position filter is added.
        If x Is Nothing Or x = "" Then

        Else
            ' "position|order" form, e.g. "top|2" becomes "and gg_wz='top' and gg_px='2'"; a bare
            ' "top" becomes "and gg_wz='top'". The text after the second pipe, if any, is ignored.
            If x.Contains("|") Then
                Dim str_x() As String = x.Split("|")
                x = "and gg_wz='" + str_x(0) + "' and gg_px='" + str_x(1) + "'"
            Else
                x = "and gg_wz='" + x + "'"
            End If

        End If

        Dim xy As String

        ' With no y there is no id or key filter, so every displayed ad that matches the position
        ' filter is returned.
        If y Is Nothing Or y = "" Then
            xy = ""
        Else
            ' "id|key" form: str_s(0) is the fallback ad id and str_s(1) is a candidate key; a key
            ' containing '#' is rewritten into a page-specific key below.
            If y.Contains("|") Then
                Dim str_s() As String = y.Split("|")
                xy = str_s(1)
                If xy.Contains("#") = True Then
                    ' The first non-empty query parameter in this order wins: new_lei, new_id,
                    ' cp_lei, cp_id, bbs_category_id, text_id, wz_id. For example y "5|#n_b" with
                    ' ?new_lei=3 gives xy "#n_b[3]"; if none is present xy keeps the raw key.
                    If query_string("new_lei") <> "" Then

                        xy = "#n_b[" + query_string("new_lei") + "]"

                    ElseIf query_string("new_id") <> "" Then

                        xy = "#n_t[" + query_string("new_id") + "]"

                    ElseIf query_string("cp_lei") <> "" Then

                        xy = "#c_b[" + query_string("cp_lei") + "]"
                    ElseIf query_string("cp_id") <> "" Then

                        xy = "#c_t[" + query_string("cp_id") + "]"

                    ElseIf query_string("bbs_category_id") <> "" Then

                        xy = "#b_b[" + query_string("bbs_category_id") + "]"
                    ElseIf query_string("text_id") <> "" Then

                        xy = "#b_t[" + query_string("text_id") + "]"

                    ElseIf query_string("wz_id") <> "" Then

                        ' For articles, a key containing "#z_t" is tied to the article id; any
                        ' other key is tied to the article's wz_category, which needs an existing
                        ' wn_wz row or the lookup throws.
                        If str_s(1).Contains("#z_t") Then
                            xy = "#z_t[" + query_string("wz_id") + "]"
                        Else
                            xy = "#z_l[" & tables("select top 1 wz_category from wn_wz where wz_id=" + sql_number(query_string("wz_id"))).rows(0).item("wz_category") & "]"
                        End If

                    End If


                End If


                ' If at least one displayed ad carries this exact key in gg_jsnumber, the ads are
                ' filtered by the key; otherwise the numeric fallback id from str_s(0) is used, so
                ' a page-specific ad takes precedence over the default one.
                If scalar("select count(*) from wn_gg where gg_look='显示' and gg_jsnumber='" + xy.Replace("'", "''") + "'") > 0 Then

                    xy = "and gg_jsnumber='" + xy.Replace("'", "''") + "'"

                Else
                    xy = "and gg_id=" + str_s(0) + ""
                End If
            Else
                ' A y without a pipe is taken directly as a gg_id value.
                xy = "and gg_id=" + y + ""
            End If


        End If

        Dim gg_table As DataTable
        ' The final query keeps only ads marked 显示 and orders them by gg_px ascending; each row is
        ' appended to the result, and no rows yields an empty string.
        gg_table = Me.tables("select gg_fs,gg_url,gg_html,gg_page from wn_gg where gg_look='显示' " + x + " " + xy + "  order by gg_px asc")
        guanguao = ""
        For i As Integer = 0 To gg_table.Rows.Count - 1
            ' z is overwritten with the default margin style the first time it is empty, so every
            ' image in this call gets the same attributes.
            If z Is Nothing Or z = "" Then
                z = "style=""margin-top: 5px;"""
            End If

            ' Rows of type "photo" render an image, wrapped in a link that opens a new window only
            ' when gg_url is non-empty; every other type outputs the stored gg_html after fnbb
            ' turns ’ back into '.
            If gg_table.Rows(i)("gg_fs") = "photo" Then
                If gg_table.Rows(i)("gg_url") = "" Then
                    guanguao += "<img src=""" & gg_table.Rows(i)("gg_page") & """ " & z & " border=""0""/>"
                Else
                    guanguao += "<a href=""" & gg_table.Rows(i)("gg_url") & """ target=""_blank""><img src=""" & gg_table.Rows(i)("gg_page") & """ " & z & " border=""0""/></a>"
                End If
            Else
                guanguao += fnbb(gg_table.Rows(i)("gg_html"))
            End If
        Next

    End Function
    ''' <summary>
    ''' 创建函数：通用链接函数
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function conn() As String
        Dim d As New DataSet
        d.ReadXml(HttpContext.Current.Server.MapPath(url() + "webconfig"))
        ' Builds only the OLE DB style string (parrot1 plus the mapped parrot0 path), whatever
        ' provider parrot2 selects.
        conn = d.Tables("item").Rows(0)("parrot1") & HttpContext.Current.Server.MapPath(url() & d.Tables("item").Rows(0)("parrot0"))
    End Function
    ''' <summary>
    ''' 创建函数：读取XML
    ''' </summary>
    ''' <param name="file_map"></param>
    ''' <param name="file_table"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function xml_tables(file_map As String, file_table As String) As String
        Dim xml As New DataSet
        ' The file name is resolved under the site root's web_xml folder and reread on every call,
        ' so changes to the flag files take effect without a restart.
        xml.ReadXml(HttpContext.Current.Server.MapPath(url() + "web_xml/" + file_map))
        ' Returns the named column of the first "item" row; a missing column or an empty file
        ' throws, and callers compare the result with "True".
        xml_tables = xml.Tables("item").Rows(0)(file_table)
    End Function
    ''' <summary>
    ''' 创建函数：输出控件容器标签
    ''' </summary>
    ''' <param name="sing"></param>
    ''' <param name="int"></param>
    ''' <param name="authorize"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function replace_code(ByVal sing As String, ByVal int As Integer, ByVal authorize As String) As String

        '正式支持用户重写webform_navigation 导航开关
        sing = Regex.Replace(sing, "(\[\!--Navigation--\])", "<asp:PlaceHolder ID=""Navigation" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写webform_Search 搜索开关
        sing = Regex.Replace(sing, "(\[\!--Search--\])", "<asp:PlaceHolder ID=""Search" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlA 广告系统A节点
        sing = Regex.Replace(sing, "(\[\!--UserControlA--\])", "<asp:PlaceHolder ID=""UserControlA" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlB 广告系统B节点
        sing = Regex.Replace(sing, "(\[\!--UserControlB--\])", "<asp:PlaceHolder ID=""UserControlB" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlC 广告系统C节点
        sing = Regex.Replace(sing, "(\[\!--UserControlC--\])", "<asp:PlaceHolder ID=""UserControlC" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlD 广告系统D节点
        sing = Regex.Replace(sing, "(\[\!--UserControlD--\])", "<asp:PlaceHolder ID=""UserControlD" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlE 广告系统E节点
        sing = Regex.Replace(sing, "(\[\!--UserControlE--\])", "<asp:PlaceHolder ID=""UserControlE" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlF 广告系统F节点
        sing = Regex.Replace(sing, "(\[\!--UserControlF--\])", "<asp:PlaceHolder ID=""UserControlF" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlO 广告系统O节点
        sing = Regex.Replace(sing, "(\[\!--UserControlO--\])", "<asp:PlaceHolder ID=""UserControlO" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlP 广告系统P节点
        sing = Regex.Replace(sing, "(\[\!--UserControlP--\])", "<asp:PlaceHolder ID=""UserControlP" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlQ 广告系统Q节点
        sing = Regex.Replace(sing, "(\[\!--UserControlQ--\])", "<asp:PlaceHolder ID=""UserControlQ" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlG 广告系统G节点
        sing = Regex.Replace(sing, "(\[\!--UserControlG--\])", "<asp:PlaceHolder ID=""UserControlG" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)


        ' Each tag above is matched case-insensitively and becomes a server PlaceHolder whose ID
        ' is the tag name plus int, so the same template can be converted several times with
        ' distinct IDs; the five tags in this block are converted only while the shop flag is
        ' "True" and otherwise stay as literal text.
        If xml_tables("red_parrot.xml", "parrot_shop") = "True" Then
            '正式支持用户重写WebUserControlH 广告系统H节点
            sing = Regex.Replace(sing, "(\[\!--UserControlH--\])", "<asp:PlaceHolder ID=""UserControlH" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
            '正式支持用户重写WebUserControlW 广告系统W节点
            sing = Regex.Replace(sing, "(\[\!--UserControlW--\])", "<asp:PlaceHolder ID=""UserControlW" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
            '正式支持用户重写WebUserControlV 广告系统V节点
            sing = Regex.Replace(sing, "(\[\!--UserControlV--\])", "<asp:PlaceHolder ID=""UserControlV" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
            '正式支持用户重写WebUserControlJ 广告系统J节点
            sing = Regex.Replace(sing, "(\[\!--UserControlJ--\])", "<asp:PlaceHolder ID=""UserControlJ" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
            '正式支持用户重写WebUserControlU 广告系统U节点
            sing = Regex.Replace(sing, "(\[\!--UserControlU--\])", "<asp:PlaceHolder ID=""UserControlU" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        End If

        '正式支持用户重写WebUserControlK 广告系统K节点
        sing = Regex.Replace(sing, "(\[\!--UserControlK--\])", "<asp:PlaceHolder ID=""UserControlK" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '正式支持用户重写WebUserControlL 广告系统L节点
        sing = Regex.Replace(sing, "(\[\!--UserControlL--\])", "<asp:PlaceHolder ID=""UserControlL" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)

        '用户无法重写以下节点 因为与逻辑有关

        If xml_tables("red_parrot.xml", "parrot_user") = "True" Then
            '开启会员中心：开启后上方广告节点 UserControlZ  UserRegister UserGetPwd广告节点会失效转化为会员中心导航节点
            sing = Regex.Replace(sing, "(\[\!--UserControlZ--\])", "<asp:PlaceHolder ID=""UserControlZ" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
            '正式支持用户重写UserRegister 注册功能节点
            sing = Regex.Replace(sing, "(\[\!--UserRegister--\])", "<asp:PlaceHolder ID=""UserRegister" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
            '正式支持用户重写UserGetPwd 找回密码功能节点
            sing = Regex.Replace(sing, "(\[\!--UserGetPwd--\])", "<asp:PlaceHolder ID=""UserGetPwd" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        End If

        '正式支持用户重写WebUserControlI 登陆功能
        sing = Regex.Replace(sing, "(\[\!--UserControlI--\])", "<asp:PlaceHolder ID=""UserControlI" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        '根据分类转化为具体的节点
        If authorize = "Shoptrolley" Then
            '正式支持用户重写WebUserControlM
            sing = Regex.Replace(sing, "(\[\!--UserControlM--\])", "<asp:PlaceHolder ID=""UserControlM" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "News_tables" Then
            '正式支持用户重写WebUserControlN
            sing = Regex.Replace(sing, "(\[\!--NewsTable--\])", "<asp:PlaceHolder ID=""NewsTable" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "News_text" Then
            '正式支持用户重写WebUserControlR
            sing = Regex.Replace(sing, "(\[\!--UserControlR--\])", "<asp:PlaceHolder ID=""UserControlR" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "UserForm" Then
            '正式支持用户重写WebUserControlT
            sing = Regex.Replace(sing, "(\[\!--UserControlT--\])", "<asp:PlaceHolder ID=""UserControlT" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "Shop_Text" Then
            '正式支持用户重写WebUserControlX
            sing = Regex.Replace(sing, "(\[\!--UserControlX--\])", "<asp:PlaceHolder ID=""UserControlX" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "Shop_Goods" Then
            '正式支持用户重写WebUserControlY
            sing = Regex.Replace(sing, "(\[\!--UserControlY--\])", "<asp:PlaceHolder ID=""UserControlY" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "BBS_Panel" Then
            ' Only one of these authorize branches runs, so each page type converts just its own
            ' content tag; an unrecognised authorize value converts none of them.
            sing = Regex.Replace(sing, "(\[\!--WebBbsControlA--\])", "<asp:PlaceHolder ID=""WebBbsControlA" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "BBS_Tables" Then
            sing = Regex.Replace(sing, "(\[\!--WebBbsControlB--\])", "<asp:PlaceHolder ID=""WebBbsControlB" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "BBS_Text" Then
            sing = Regex.Replace(sing, "(\[\!--WebBbsControlC--\])", "<asp:PlaceHolder ID=""WebBbsControlC" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "BBS_Publish" Then
            sing = Regex.Replace(sing, "(\[\!--WebBbsControlD--\])", "<asp:PlaceHolder ID=""WebBbsControlD" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        ElseIf authorize = "BBS_Select" Then
            sing = Regex.Replace(sing, "(\[\!--WebBbsControlE--\])", "<asp:PlaceHolder ID=""WebBbsControlE" & int & """ runat=""server""></asp:PlaceHolder>", RegexOptions.IgnoreCase)
        End If

        ' HtmlDecode runs after all tag replacements, turning entity-encoded markup in the
        ' template (such as &lt; and &gt; written by xml_ubb) back into real characters so the
        ' page can parse the placeholders and the surrounding HTML.
        replace_code = HttpContext.Current.Server.HtmlDecode(sing)

    End Function
    ''' <summary>
    ''' 创建过程：加载用户控件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub control_ascx()
        Dim web As System.Web.UI.Page
        ' The current handler is assigned to a Page variable outside the Try, so calling this from
        ' a handler that is not a Page throws to the caller instead of writing the error message
        ' below.
        web = HttpContext.Current.CurrentHandler
        Try
            ' Only direct children of the form are scanned, so placeholders nested inside other
            ' controls are not filled; a page without a server form throws and lands in the Catch
            ' below.
            For i As Integer = 0 To web.Page.Form.Controls.Count - 1
                ' The type is compared by its full name, so only exact PlaceHolder instances
                ' qualify and subclasses are skipped.
                If web.Page.Form.Controls(i).GetType.ToString = "System.Web.UI.WebControls.PlaceHolder" Then
                    ' Contains returns a Boolean and the string "true" is converted to Boolean for
                    ' the comparison; because the tests are substring checks in an ElseIf chain,
                    ' the first name contained in the ClientID decides which control is loaded,
                    ' e.g. "UserControlB3" loads WebUserControlB.ascx.
                    If web.Page.Form.Controls(i).ClientID.Contains("Navigation") = "true" Then
                        ' FindControl is given the ClientID, which matches the placeholder's ID
                        ' when it sits directly in the page's form as replace_code's markup places
                        ' it.
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        ' LoadControl resolves the .ascx path relative to the page, so pages must
                        ' live where web_ascx is reachable by that relative path.
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControl_Navigation.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("Search") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControl_Search.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlA") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlA.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlB") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlB.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlC") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlC.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlD") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlD.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlE") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlE.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlF") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlF.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlG") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlG.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlH") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlH.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlI") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlI.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlJ") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlJ.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlK") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlK.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlL") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlL.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlM") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlM.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("NewsTable") = "true" Then

                        ' The news list placeholder chooses between two controls: a search request
                        ' always gets WebUserControlO, and otherwise the category decides.
                        Dim fr As String
                        '处理文章列表页时请注意一下---------
                        If query_string("web_dh_sou_lei") = "news_tables" Then

                            fr = "False"

                        Else

                            ' A category that has child categories (rows whose new_lei_fid is this
                            ' id) loads WebUserControlN; a leaf category loads WebUserControlO. A
                            ' missing or non-numeric new_lei makes sql_number throw, which ends
                            ' the loop in the Catch.
                            If scalar("select count(*) from wn_new_lei where new_lei_fid=" + sql_number(query_string("new_lei"))) > 0 Then

                                fr = "True"
                            Else

                                fr = "False"
                            End If

                        End If

                        '处理文章列表页时请注意一下---------END
                        If fr = "True" Then
                            ' fr only ever holds "True" or "False", so exactly one of the two
                            ' controls is added to the placeholder.
                            Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                            Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlN.ascx"), UserControl)
                            repl.Controls.Add(ubl)
                        Else
                            Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                            Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlO.ascx"), UserControl)
                            repl.Controls.Add(ubl)
                        End If

                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlO") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlO.ascx"), UserControl)
                        repl.Controls.Add(ubl)

                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlP") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlP.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlQ") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlQ.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlR") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlR.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserRegister") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControl_UserRegister.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserGetPwd") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/Web_RetakePassword.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlT") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlT.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlU") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlU.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlV") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlV.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlW") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlW.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlX") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlX.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlY") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlY.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("UserControlZ") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebUserControlZ.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("WebBbsControlA") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebBbsControlA.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("WebBbsControlB") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebBbsControlB.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("WebBbsControlC") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebBbsControlC.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("WebBbsControlD") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebBbsControlD.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    ElseIf web.Page.Form.Controls(i).ClientID.Contains("WebBbsControlE") = "true" Then
                        Dim repl As PlaceHolder = CType(web.Page.Form.FindControl(web.Page.Form.Controls(i).ClientID), PlaceHolder)
                        Dim ubl As UserControl = CType(web.LoadControl("web_ascx/WebBbsControlE.ascx"), UserControl)
                        repl.Controls.Add(ubl)
                    End If
                End If
            Next

            '强制授权 20130530
            If xml_tables("red_parrot.xml", "system_empower") = "True" Then
                ' When the system_empower flag is "True", a small centred credit div is appended
                ' to the page's own control collection, after the form, on every page that calls
                ' this method.
                Dim literal As New HtmlGenericControl
                literal.TagName = "div"
                literal.ID = "Copyrigt_String"
                literal.Attributes("style") = "font-size: 10px;color: #666666;text-align: center;"
                literal.InnerHtml = "<a href=""http://www.quadelio.net"" target=""_blank"">powered by Red Parrot 红鹦鹉网站管理系统 v3.0.0.4 www.quadelio.net</a>"
                web.Page.Controls.Add(literal)
            End If


        Catch ex As Exception
            ' Any failure prints the full exception text and a message that the page needs a
            ' server form container tag; placeholders not reached before the failure stay empty.
            HttpContext.Current.Response.Write(ex.ToString)
            HttpContext.Current.Response.Write("服务器控件加载失败！网页必须至少有一个控件容器标签[!--FormServer--] [!--/FormServer--]")
            HttpContext.Current.Response.Write("<br/>")
            HttpContext.Current.Response.Write("<a href=""http://www.quadelio.net"" target=""_blank"">powered by Red Parrot 红鹦鹉网站管理系统 v3.0.0.4 www.quadelio.net</a>")
        End Try


    End Sub
    ''' <summary>
    ''' 创建函数：高效查询文章主题字段
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function select_newssql(id As String) As String
        select_newssql = ""
        Dim uub As Object
        ' A value that matches a category's new_lei_jsnumber is first converted to that category's
        ' numeric id, so callers may pass either form.
        If scalar("select count(*) from wn_new_lei where new_lei_jsnumber='" + id + "'") > 0 Then

            id = tables("select new_lei_id from wn_new_lei where new_lei_jsnumber='" + id + "'").rows(0).item("new_lei_id")

        End If
        ' Descendant categories are those whose new_lei_pag path ends with "/id" or contains
        ' "/id/"; the same query is executed again inside the loop body for each row it returns.
        For uub = 0 To tables("select new_lei_id from wn_new_lei where new_lei_pag like '%/" + id + "' or new_lei_pag like '%/" + id + "/%'").rows.count - 1
            select_newssql &= " or new_flei='" & tables("select new_lei_id from wn_new_lei where new_lei_pag like '%/" + id + "' or new_lei_pag like '%/" + id + "/%'").rows(uub).item("new_lei_id") & "'"
        Next
        ' The requested category comes first, e.g. id 3 with descendants 7 and 9 gives
        ' "new_flei='3' or new_flei='7' or new_flei='9'", ready to be placed in a WHERE clause.
        select_newssql = "new_flei='" + id + "'" + select_newssql
    End Function
    ''' <summary>
    ''' 创建函数：把日期类型转化为指定字符串
    ''' </summary>
    ''' <param name="time"></param>
    ''' <param name="qubei"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function tostring_time(ByVal time As String, ByVal qubei As String) As String
        Dim fd As Date
        ' The string is converted to Date with current culture rules; text that cannot be parsed
        ' throws InvalidCastException. qubei is a .NET format string, e.g. "yyyy-MM-dd".
        fd = time
        tostring_time = fd.ToString(qubei)
    End Function
    ''' <summary>
    ''' 创建函数：读取文本文件
    ''' </summary>
    ''' <param name="file_url"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function request_file(file_url As String) As String
        Try
            ' The file path is mapped as given relative to the current request and read with the
            ' system's default ANSI encoding; any failure is swallowed and the function returns
            ' Nothing.
            Dim fi As New StreamReader(HttpContext.Current.Server.MapPath(file_url), System.Text.Encoding.Default)
            request_file = fi.ReadToEnd
            fi.Close()
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' 创建函数：获取网站虚拟目录
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function url() As String
        Dim bbmap As String = ""
        ' When the request's folder is the physical web root the site root is simply "/".
        If (HttpContext.Current.Server.MapPath("./") = HttpContext.Current.Server.MapPath("/")) Then
            bbmap = "/"
        Else
            Dim brn As String = HttpContext.Current.Server.MapPath("./").Replace(HttpContext.Current.Server.MapPath("/"), "")
            ' Climbs one "../" per path segment of the current folder until a webconfig file is
            ' found, e.g. a request in /a/b with webconfig in /a finds it after one step and stops
            ' adding; if none is found it climbs as many levels as there are segments.
            For i As Integer = 0 To brn.Split("\").Length - 1
                If Not System.IO.File.Exists(HttpContext.Current.Server.MapPath(bbmap + "webconfig")) Then
                    bbmap = bbmap + "../"
                End If
            Next
        End If

        ' The found folder is turned back into a virtual path by swapping the physical root for
        ' "/"; when that folder is the root itself the result would be "//", which is collapsed to
        ' "/".
        If (HttpContext.Current.Server.MapPath(bbmap).Replace(HttpContext.Current.Server.MapPath("/"), "/") + "/" = "//") Then
            bbmap = "/"
        Else
            bbmap = HttpContext.Current.Server.MapPath(bbmap).Replace(HttpContext.Current.Server.MapPath("/"), "/") + "/"
        End If

        ' Backslashes from the physical path are turned into forward slashes, so the result looks
        ' like "/" or "/a/" and is used as a prefix by almost every other helper.
        url = bbmap.Replace("\/", "/").Replace("\", "/")

    End Function
    ''' <summary>
    ''' 创建函数：SQL注入过滤
    ''' </summary>
    ''' <param name="sqlstring"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sqlsing_replace(ByVal sqlstring As String) As String

        If sqlstring <> "" Then
            ' Keywords are removed only as whole words (\b on both sides) and case-insensitively,
            ' so "information" survives but "or" and "date" do not; the space, =, & and @
            ' alternatives only match between word characters, e.g. "x=1" becomes "x1".
            Dim pattern As String = "\b(select|distinct|where|and|or|Order\s*?By|insert|update|delete|Top|Like|In|Between|Aliases|Join|Inner|Join|Left|Join|Right|Join|Full|Union|Select|Into|Create|Table|Constraints|Not|Unique|Primary|Foreign|Check|Default|Create|Drop|Alter|Increment|View|Date|Nulls|isnull|functions|avg|count|first|last|max|min|sum|Group|By|Having|ucase|lcase|mid|len|round|now|format| |\=|\&|\@|varchar|declare|version|cast|exec|set|grant|revoke|commit|rollback|database)\b"
            ' The value is URL-decoded once more before filtering, so leftover %xx sequences are
            ' decoded and '+' becomes a space; "select name" traces to "name" because both the
            ' keyword and the following space are removed. Empty or Nothing input returns Nothing.
            sqlsing_replace = Regex.Replace(HttpContext.Current.Server.UrlDecode(sqlstring), pattern, "", RegexOptions.IgnoreCase)

        End If

    End Function
    ''' <summary>
    ''' 创建函数：重写Request.QueryString("")
    ''' </summary>
    ''' <param name="sing"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function query_string(ByVal sing As String) As String
        ' A missing parameter yields Nothing, which callers compare with "" because VB treats the
        ' two as equal.
        query_string = sqlsing_replace(HttpContext.Current.Request.QueryString(sing))
    End Function
    ''' <summary>
    ''' 创建函数：判断跳转地址是否在本站（站内路径，或本站主机的http/https地址）
    ''' </summary>
    Public Function local_url(ByVal address As String) As Boolean
        ' Addresses with surrounding whitespace or control characters are rejected outright, since
        ' browsers may strip them and read a different target.
        If address <> address.Trim() OrElse Regex.IsMatch(address, "[\x00-\x1f]") Then Return False
        ' Protocol-relative "//host" and backslash forms are rejected because browsers can treat
        ' them as another host even though they start like a site path.
        If address.StartsWith("//") OrElse address.StartsWith("/\") OrElse address.StartsWith("\") Then Return False
        ' Any other address starting with a single "/" is a path on this site.
        If address.StartsWith("/") Then Return True
        Dim u As Uri = Nothing
        ' Text that cannot be parsed as any URI is rejected.
        If Not Uri.TryCreate(address, UriKind.RelativeOrAbsolute, u) Then Return False
        ' Relative addresses such as "page.aspx?id=1" stay on the current site.
        If Not u.IsAbsoluteUri Then Return True
        ' Absolute addresses pass only with the http or https scheme and a host equal to the
        ' current request's host, ignoring case and port; "javascript:..." or "mailto:..." fail on
        ' the scheme.
        Return (u.Scheme = Uri.UriSchemeHttp OrElse u.Scheme = Uri.UriSchemeHttps) AndAlso String.Equals(u.Host, HttpContext.Current.Request.Url.Host, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' 创建函数：判断编号是否在",1,2,3"形式的编号列表中
    ''' </summary>
    Public Function list_contains(ByVal list As String, ByVal id As String) As Boolean
        ' A trailing comma is added so the last item can match; list must start with a comma, e.g.
        ' ",1,12" with id "12" is True, with id "2" is False, and "1,2" with id "1" is False.
        Return (list & ",").Contains("," & id & ",")
    End Function
    ''' <summary>
    ''' 创建函数：数字编号转化为SQL数值
    ''' </summary>
    ''' <param name="sing"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function sql_number(ByVal sing As String) As String
        ' Long.Parse throws on Nothing, empty or non-numeric text, and its output holds only
        ' digits and an optional minus sign, e.g. " 007" becomes "7"; callers rely on it to splice
        ' numeric ids into SQL.
        Return Long.Parse(sing).ToString()
    End Function
    ''' <summary>
    ''' 创建函数：通用数据库操作
    ''' </summary>
    ''' <param name="strsql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sql_execute(ByVal strsql As String) As String

        ' An empty statement does nothing and still returns True.
        If strsql <> "" Then
            Dim conn, cmd As Object
            conn = system_conn()
            cmd = system_cmd()

            Dim dd As New DataSet
            dd.ReadXml(HttpContext.Current.Server.MapPath(url() + "webconfig"))

            Dim ac, bc As String
            If dd.Tables("item").Rows(0)("parrot2") = "oledb" Then
                ac = "oledb"
            Else
                ac = "sql"
            End If
            ' The ▓ character separates several statements in one call.
            If strsql.Contains("▓") Then
                bc = "多行"
            Else
                bc = "单行"
            End If
            ' The connection is opened before the Try, so a failure to open throws without
            ' reaching the Finally.
            conn.open()
            Try
                cmd.connection = conn
                '-----------------------------
                If ac = "oledb" And bc = "多行" Then
                    ' OLE DB runs each piece separately, in order, on the one open connection with
                    ' no transaction, so pieces already executed stay applied if a later one
                    ' fails.
                    For Each tl As String In strsql.Split("▓")
                        cmd.commandtext = tl
                        cmd.executenonquery()
                    Next
                Else
                    ' SQL Server receives all pieces as one batch, with each ▓ turned into ";".
                    strsql = strsql.Replace("▓", ";")
                    cmd.commandtext = strsql
                    cmd.executenonquery()
                End If
            Finally
                conn.close()
            End Try
        End If
        ' The function is declared As String, so True is returned as the text "True"; failures
        ' surface only as exceptions.
        Return True

    End Function
    ''' <summary>
    ''' 创建函数：统计某表记录数量 Count(*)
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function scalar(ByVal sql As String) As Integer

        Dim conn, cmd As Object
        conn = system_conn()
        cmd = system_cmd()

        conn.open()
        cmd.connection = conn
        cmd.commandtext = sql
        Dim lvo_records As Integer
        Try
            ' The first column of the first row is converted to Integer; no rows gives 0, while a
            ' DBNull or non-numeric value throws. Callers mostly use it as a count(*) test against
            ' 0.
            lvo_records = cmd.executescalar()
        Finally
            conn.close()
        End Try
        Return lvo_records

    End Function
    ''' <summary>
    ''' 创建函数：数据集查询SQL结果
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function tables(ByVal sql) As Object
        Dim dt As Object
        Dim dset As DataSet
        Dim dds_tables As New DataTable
        dset = New DataSet
        dset.ReadXml(HttpContext.Current.Server.MapPath(url() + "webconfig"))
        If dset.Tables("item").Rows(0)("parrot2") = "oledb" Then
            ' The data adapter opens and closes the connection from system_conn itself during
            ' Fill.
            dt = New System.Data.OleDb.OleDbDataAdapter(CStr(sql), CType(system_conn, System.Data.OleDb.OleDbConnection))
        Else
            dt = New System.Data.SqlClient.SqlDataAdapter(CStr(sql), CType(system_conn, System.Data.SqlClient.SqlConnection))
        End If
        ' The result is a DataTable typed as Object, so callers use late-bound .rows(0).item(...);
        ' an empty result makes rows(0) throw, which several callers rely on reaching their Catch.
        dt.Fill(dds_tables)
        tables = dds_tables
    End Function
    ''' <summary>
    ''' 创建函数：EXCEL连接函数
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <param name="map"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Excel_tables(ByVal sql As String, ByVal map As String)
        Dim dds_tables As New DataTable
        Dim Excel_conn, Excel_dt As Object
        Excel_conn = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & map & "; Extended Properties=""Excel 8.0;""")
        Excel_dt = New System.Data.OleDb.OleDbDataAdapter(sql, CType(Excel_conn, System.Data.OleDb.OleDbConnection))
        ' Reads through the same Jet and Excel 8.0 provider string as Excel_conn; the adapter
        ' opens and closes the connection itself.
        Excel_dt.Fill(dds_tables)
        Excel_tables = dds_tables
    End Function
    ''' <summary>
    ''' 创建函数：价格等级执行
    ''' </summary>
    ''' <param name="jg">原价格</param>
    ''' <param name="xsjg">是否显示价格</param>
    ''' <param name="jges">是否开启价格等级</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function user_shop_jg(ByVal jg As Object, ByVal xsjg As String, ByVal jges As String) As Object

        ' xsjg set to "True" returns the original price before any member pricing is considered.
        If xsjg = "True" Then
            user_shop_jg = jg
        Else


            ' Member level pricing applies only while jges is "True"; otherwise the original price
            ' is returned.
            If jges = "True" Then
                Dim ddcc As Boolean = 0
                ' The member counts as logged in only when the session flag is True and the stored
                ' user_url equals this site root, the same rule as user_login_boolean.
                If (HttpContext.Current.Session("user_longin") = True And HttpContext.Current.Session("user_url") = url()) Then
                    ddcc = True
                End If

                If ddcc = True Then
                    Dim a As String = HttpContext.Current.Server.UrlDecode(HttpContext.Current.Session("user_name"))
                    ' user_name is stored URL-encoded in the session, so it is decoded before the
                    ' lookup; a missing user row makes rows(0) throw.
                    Dim obj_user As Integer = tables("select user_lei from wn_user where user_uid='" & Replace(a, "'", "''") & "'").rows(0).item("user_lei")
                    ' user_lei_jiage is the multiplier for the member's level.
                    Dim bb As Object = tables("select user_lei_jiage from wn_user_lei where user_lei_id=" & obj_user).rows(0).item("user_lei_jiage")
                    ' The price is scaled and rounded to one decimal with Math.Round's default
                    ' to-even rule, e.g. 99.95 × 0.8 = 79.96 gives 80.0.
                    user_shop_jg = Math.Round(jg * bb, 1)
                Else
                    user_shop_jg = jg
                End If
            Else
                user_shop_jg = jg
            End If
        End If


    End Function
    ''' <summary>
    ''' 创建函数：正则文本替换
    ''' </summary>
    ''' <param name="ddd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function diy_replace(ddd As String) As String


        If ddd <> "" Then

            Dim aq As String()
            Dim ac As String()
            ' The replace rules live in wn_pz.pz_replace; an empty value leaves the text
            ' unchanged.
            If (tables("select pz_replace from wn_pz").rows(0).item("pz_replace") <> "") Then

                ' Rules have the form "pattern,replacement|pattern,replacement", so neither part
                ' can contain a comma or a pipe.
                aq = tables("select pz_replace from wn_pz").rows(0).item("pz_replace").ToString.Split("|")
                For i As Integer = 0 To aq.Length - 1
                    ' An entry without a comma is skipped; anything after a second comma is
                    ' ignored.
                    ac = aq(i).Split(",")
                    If ac.Length > 1 Then
                        ' Each rule is applied as a case-insensitive regular expression, in listed
                        ' order, to the output of the previous rule, e.g. "foo,bar" turns "Foo"
                        ' into "bar".
                        ddd = Regex.Replace(ddd, ac(0), ac(1), RegexOptions.IgnoreCase)
                    End If

                Next

            End If


        End If

        diy_replace = ddd

    End Function
    ''' <summary>
    ''' 创建函数：XML入库转化
    ''' </summary>
    ''' <param name="tring"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function xml_ubb(ByVal tring As String) As String
        ' Only < and > are encoded; & and quotes pass through unchanged.
        tring = Replace(tring, "<", "&lt;")
        tring = Replace(tring, ">", "&gt;")

        ' An empty string becomes a single space, which xml_fbb turns back into an empty string.
        If tring = "" Then
            tring = " "
        End If
        xml_ubb = tring

    End Function
    ''' <summary>
    ''' 创建函数：XML出库转化
    ''' </summary>
    ''' <param name="tring"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function xml_fbb(ByVal tring As String) As String
        ' Reverses xml_ubb; text that already contained a literal "&lt;" before encoding comes
        ' back as "<", so the round trip is not exact for such input.
        tring = Replace(tring, "&gt;", ">")
        tring = Replace(tring, "&lt;", "<")

        If tring = " " Then
            tring = ""
        End If

        xml_fbb = tring
    End Function
    ''' <summary>
    ''' 创建函数：获取参数并进行和谐替换处理
    ''' </summary>
    ''' <param name="a"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function querystring(ByVal a As String) As String
        ' Chain for a query value: keyword filtering in query_string, then ' becomes ’ and the
        ' wn_pz replace rules run in nbb, e.g. "it's" becomes "it’s".
        querystring = nbb(query_string(a))
    End Function
    ''' <summary>
    ''' 创建函数：单引号转化
    ''' </summary>
    ''' <param name="tring"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function nbb(ByVal tring As String) As Object
        ' Single quotes are swapped for the typographic ’ so the text can be placed inside quoted
        ' SQL without ending the literal; fnbb reverses only this swap.
        tring = Replace(tring, "'", "’")
        nbb = diy_replace(tring)
    End Function
    ''' <summary>
    ''' 创建函数：单引号转化
    ''' </summary>
    ''' <param name="tring"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function fnbb(ByVal tring As String) As Object
        ' Only the quote swap is undone; the diy_replace rules applied by nbb are not reversed.
        tring = Replace(tring, "’", "'")
        fnbb = tring
    End Function
    ''' <summary>
    ''' 创建函数：获取文档目录
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function user_img_url() As String
        Try
            ' The folder is named after the URL-decoded session user name; the shared
            ' file_document folder is used only when this expression throws.
            user_img_url = "../user_document/" + HttpContext.Current.Server.UrlDecode(HttpContext.Current.Session("user_name"))
        Catch ex As Exception
            user_img_url = "../file_document"
        End Try
    End Function
    ''' <summary>
    ''' 创建函数：默认字符串添加颜色
    ''' </summary>
    ''' <param name="sing"></param>
    ''' <param name="color_sing"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function news_bt_color(ByVal sing As String, ByVal color_sing As String) As String
        ' Only the exact text "#000000" leaves the title unwrapped; any other value, e.g.
        ' "#FF0000", wraps it as <font color="#FF0000">title</font>.
        If color_sing = "#000000" Then
            news_bt_color = sing
        Else
            news_bt_color = "<font color=""" + color_sing + """>" + sing + "</font>"
        End If
    End Function
    ''' <summary>
    ''' 创建函数：过滤掉所有的HTML标记
    ''' </summary>
    ''' <param name="ContentStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoseHtml(ByVal ContentStr As String) As String
        Dim rs As String
        ' Removes everything from each < to the next >; a < without a closing > is kept, and
        ' entities such as &nbsp; are left in place.
        rs = Regex.Replace(ContentStr, "<[^>]+>", "")
        LoseHtml = rs
    End Function
    ''' <summary>
    ''' 创建函数：过滤所有的img元素 
    ''' </summary>
    ''' <param name="ContentStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Loseimg(ByVal ContentStr As String) As String
        Dim rs As String
        ' Removes whole img tags case-insensitively, including attributes spread over several
        ' lines, while leaving other tags in place.
        rs = Regex.Replace(ContentStr, "<img([\s\S]*?)>", "", RegexOptions.IgnoreCase)
        Loseimg = rs
    End Function
    ''' <summary>
    ''' 创建函数：标准MD5转化
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function md5(ByVal str As Object)
        ' Produces the MD5 hash as a 32-character uppercase hexadecimal string; cms_anquan
        ' compares its results with stored values of that form.
        Dim sr As String = FormsAuthentication.HashPasswordForStoringInConfigFile(str, "md5")
        md5 = sr
    End Function
    ''' <summary>
    ''' 创建函数：发送邮件
    ''' </summary>
    ''' <param name="emali_user"></param>
    ''' <param name="emali_bt"></param>
    ''' <param name="emali_nr"></param>
    ''' <remarks></remarks>
    Public Sub email_form(emali_user As String, ByVal emali_bt As String, emali_nr As String)
        ' Mail is sent only while the parrot_email flag is "True".
        If xml_tables("red_parrot.xml", "parrot_email") = "True" Then

            ' All three of recipient, subject and body must be non-empty, otherwise nothing is
            ' sent.
            If emali_user = "" Or emali_bt = "" Or emali_nr = "" Then
                Exit Sub
            End If
            Try
                Dim message As MailMessage = New MailMessage
                Dim client As SmtpClient = New SmtpClient
                client.DeliveryMethod = SmtpDeliveryMethod.Network
                client.EnableSsl = False
                ' Server, account and password come from web_config.xml; port 25 without SSL is
                ' fixed.
                client.Host = xml_tables("web_config.xml", "pz_mailserver")
                client.Port = 25
                client.Credentials = New System.Net.NetworkCredential(xml_tables("web_config.xml", "pz_mailuser"), xml_tables("web_config.xml", "pz_mailmima"))

                Dim message2 As MailMessage = New MailMessage
                message2.Priority = MailPriority.High
                ' The configured account is used both as From and as Sender, so the server sees
                ' the same address it authenticated with.
                message2.From = New MailAddress(xml_tables("web_config.xml", "pz_mailuser"))
                message2.Sender = New MailAddress(xml_tables("web_config.xml", "pz_mailuser"))
                message2.To.Add(New MailAddress(emali_user))
                message2.Subject = emali_bt
                Dim strTest As System.Text.StringBuilder = New System.Text.StringBuilder
                strTest.AppendLine(emali_nr)
                message2.Body = strTest.ToString
                ' The body is sent as HTML, so callers must pass markup-ready text.
                message2.IsBodyHtml = True
                ' Send failures are swallowed, so callers cannot tell whether the mail left.
                client.Send(message2)


            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' 创建函数：WEBCMS  安全项捕获 授权 MD5码核对
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub cms_anquan()
        ' Builds a fingerprint of the feature flags: each flag value followed by a fixed number
        ' and "|", in this fixed order, then a fixed suffix.
        Dim zhifuka As String = ""
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_user") + "2|"    '用户中心导航开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_user_news") + "1|"  '用户可以发布文章
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_userredb") + "28|"  '用户云币消费
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_usergoods") + "31|"  '用户商品库存管理
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_user_capacity") + "3|"  '用户网盘容量
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_user_emali") + "4|"  '用户邮箱验证开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_zhifu") + "5|"     '在线支付宝支付
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_webcss") + "6|"    '网站动态换肤开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_nav") + "7|"      '导航开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_addnav") + "25|"   '添加导航
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_deletenav") + "26|"   '删除导航
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_updatenav") + "27|"   '编辑导航
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_leinavcontrol") + "31|"   '分类导航
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_shop") + "8|"     '商品开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_newscaiji") + "9|"  '新闻采集开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_newstoupiao") + "10|" '新闻投票开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_newslei") + "11|"    '新闻分类开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_addnewslei") + "18|"    '添加新闻
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_deletenewslei") + "29|"    '删除新闻
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_updatenewslei") + "30|"    '编辑新闻
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_form") + "12|"     '自定义表单开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_js_table") + "13|"   '建站助手基本信息前台可调用
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_add_wz") + "14|"    '万能前台文章发布系统
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_wzdn") + "15|"     '万能万能依赖文章
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_qqkefu") + "16|"    '在线QQ客服系统
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_onlinetalk") + "19|"   '在线聊天
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_guanguaoadddefault") + "17|"  '添加广告默认开启
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_shop_dd") + "20|"  '在线订单
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_guanguao") + "21|"  '广告系统
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_email") + "22|"    '邮箱系统
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "parrot_bbs") + "23|"      '论坛系统开关
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "system_empower") + "24|"    '官方强制授权
        zhifuka = zhifuka + xml_tables("red_parrot.xml", "system_empower_switch") + "32|"    '自主建站商品系统
        zhifuka = zhifuka + "庞剑自主开发"    '官方强制授权
        ' The MD5 of that fingerprint must equal parrot_md5 from the same file; changing any
        ' listed flag without updating parrot_md5 makes every admin page show the alert and end
        ' the response here.
        If xml_tables("red_parrot.xml", "parrot_md5") <> md5(zhifuka) Then
            HttpContext.Current.Response.Write("<script>alert('程序被非法修改,为保障信息安全管理后台已被限制登陆，如有疑问请联系管理员或登陆 http://www.quadelio.net 反馈');document.location.href='index.aspx';</script>")
            HttpContext.Current.Response.End()
        End If

        ' The admin session must be set and belong to this site root; otherwise both admin keys
        ' are cleared and the browser is sent to index.aspx, and Redirect ends the request.
        If HttpContext.Current.Session("admin_admin") <> True Or HttpContext.Current.Session("admin_parrot") <> url() Then
            HttpContext.Current.Session.Remove("admin_admin")
            HttpContext.Current.Session.Remove("admin_parrot")
            HttpContext.Current.Response.Redirect("index.aspx")
        End If

        '自定义强制授权，限制非法篡改 20130530
        If xml_tables("red_parrot.xml", "system_empower") <> "True" Then
            Try
                Dim conn As Object
                conn = system_conn()

                Dim wubj_tables As New DataTable
                wubj_tables = tables("select * from wn_pz")
                ' The authorization code is read from the pz_cdk column of the first wn_pz row.
                Dim web_cdk As String = wubj_tables.Rows(0)("pz_cdk")
                ' Removing the four characters at index 18 and then the two-character pieces from
                ' the highest index down keeps the earlier indexes valid; for the result to be a
                ' 32-character hash the code must be 44 characters long.
                Dim md5_cdk As String = web_cdk.ToString.Remove(18, 4).Remove(32, 2).Remove(24, 2).Remove(16, 2).Remove(8, 2)
                ' canshu_cdk is the code without those four characters; its two-character pieces
                ' at 8, 16, 24 and 32 are the ones stripped from md5_cdk above.
                Dim canshu_cdk As String = web_cdk.ToString.Remove(18, 4)

                Dim compact_str As String = HttpContext.Current.Request.Url.Host.ToString.Replace("www.", "") + "%e6%ad%a4%e7%b3%bb%e7%bb%9f%e7%94%b1%e5%ba%9e%e5%89%91%e7%8b%ac%e7%ab%8b%e5%bc%80%e5%8f%91%2c%e7%89%88%e6%9d%83%e6%89%80%e6%9c%89" + canshu_cdk.Substring(8, 2) + canshu_cdk.Substring(16, 2) + canshu_cdk.Substring(24, 2) + canshu_cdk.Substring(32, 2) + web_cdk.Substring(18, 4) + xml_tables("red_parrot.xml", "parrot_md5")
                Dim compact_str1 As Byte() = System.Text.Encoding.Unicode.GetBytes(compact_str)
                Dim bj_md5s As System.Security.Cryptography.MD5 = New System.Security.Cryptography.MD5CryptoServiceProvider
                ' uuumd5 is that input hashed as uppercase hex, comparable with md5_cdk.
                Dim uuumd5 As String = FormsAuthentication.HashPasswordForStoringInConfigFile(compact_str, "md5")
                ' The four pieces are joined after "20" into a date string for CDate; text that
                ' does not parse throws and lands in the Catch, which logs the admin out.
                Dim time_cdk As String = "20" + canshu_cdk.Substring(8, 2) + "-" + canshu_cdk.Substring(16, 2) + "-" + canshu_cdk.Substring(24, 2) + "-" + canshu_cdk.Substring(32, 2)
                Dim ts_cdk As String = web_cdk.Substring(18, 4)

                If md5_cdk = uuumd5 Then
                    ' Access continues while the days elapsed since that date are fewer than the
                    ' number held in ts_cdk; otherwise the admin session is cleared and the
                    ' browser redirected.
                    If CInt(Date.Now.Date.Subtract(CDate(time_cdk)).Days.ToString) < CInt(ts_cdk) Then

                    Else
                        HttpContext.Current.Session.Remove("admin_admin")
                        HttpContext.Current.Session.Remove("admin_parrot")
                        HttpContext.Current.Response.Redirect("index.aspx")
                    End If
                Else
                    HttpContext.Current.Session.Remove("admin_admin")
                    HttpContext.Current.Session.Remove("admin_parrot")
                    HttpContext.Current.Response.Redirect("index.aspx")
                End If

            Catch ex As Exception
                ' Any failure above, including a short code or an empty wn_pz, ends in the same
                ' logout and redirect; Redirect itself throws ThreadAbortException, which also
                ' reaches this Catch and repeats the same steps.
                HttpContext.Current.Session.Remove("admin_admin")
                HttpContext.Current.Session.Remove("admin_parrot")
                HttpContext.Current.Response.Redirect("index.aspx")
            End Try


        End If
    End Sub
    ''' <summary>
    ''' 创建函数：万能分页
    ''' </summary>
    ''' <param name="corrent">数据总和</param>
    ''' <param name="page_count">要分页的内容数量 </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function web_page(ByVal corrent As Integer, ByVal page_count As Integer) As String

        Dim nowpage As String
        ' Val of a missing or non-numeric value is 0, so the current page defaults to 1.
        If Val(query_string("page_ye")) < 1 Then
            nowpage = 1
        Else
            ' Fractions are cut off, e.g. page_ye "2.7" gives 2 and "3abc" gives 3; nowpage is a
            ' String and is compared numerically below through implicit conversion.
            nowpage = Int(Val(query_string("page_ye")))
        End If
        Dim parameter As String
        Dim web_url As String
        web_url = HttpContext.Current.Request.Url.ToString

        ' page_ye is removed from the current URL in its three positions: first with more
        ' parameters after it, alone, and after another parameter, so links can add it back once.
        If web_url.Contains("page_ye") Then
            web_url = web_url.Replace("?page_ye=" + query_string("page_ye") + "&", "?")
            web_url = web_url.Replace("?page_ye=" + query_string("page_ye"), "")
            web_url = web_url.Replace("&page_ye=" + query_string("page_ye"), "")
        End If

        ' The separator depends on whether any parameters remain after removing page_ye.
        If web_url.Contains("?") Then
            parameter = "&"
        Else
            parameter = "?"
        End If
        '---------------------------------------------------
        Dim uubb As String = "<script type=""text/javascript"">function MM_jumpMenu(targ, selObj, restore) {eval(targ + "".location='"" + selObj.options[selObj.selectedIndex].value + ""'"");if (restore) selObj.selectedIndex = 0;}</script>"

        uubb = uubb & "<div style=""text-align: center;font-size: 12px;line-height: 30px;"">当前共有 " & corrent & " 条信息 | 共 " & page_count & " 页 | 您当前浏览的是 第 " & nowpage & " 页</br>"
        '---------------------------------------------------
        If nowpage > 1 Then
            ' The first-page link is the URL without page_ye, which the code reads as page 1; on
            ' page 1 the button is drawn as a plain image without a link.
            uubb = uubb + "<a href=""" + web_url + """ ><img src=""" + url() + "web_css/button_img/19.gif"" border=""0""/></a>"
        Else
            uubb = uubb + "<img src=""" + url() + "web_css/button_img/19.gif""/>"
        End If
        '---------------------------------------------------
        If nowpage > 1 Then
            uubb = uubb & "<a href=""" & web_url & parameter & "page_ye=" & (nowpage - 1) & """ ><img src=""" & url() & "web_css/button_img/20.gif"" style=""margin-right: 5px;margin-left: 5px;"" border=""0""/></a>"
        Else
            uubb = uubb + "<img src=""" + url() + "web_css/button_img/20.gif"" style=""margin-right: 5px;margin-left: 5px;""/>"
        End If
        '---------------------------------------------------
        uubb = uubb + "<select name=""jumpMenu"" class=""jumpMenu"" id=""jumpMenu"" onchange=""MM_jumpMenu('self',this,0)"" style=""margin-top: -26px;"" >"
        ' The first option only shows the current page and has no value, so choosing it does not
        ' navigate.
        uubb = uubb + "<option>第" + nowpage + "页</option>"
        ' One option per page from 1 to page_count; page_count is taken as given and not derived
        ' from corrent, and 0 produces no options.
        For i As Integer = 0 To page_count - 1
            uubb = uubb & "<option value=""" & web_url & parameter & "page_ye=" & (i + 1) & """>第" & (i + 1) & "页</option>"
        Next
        uubb = uubb + "</select>"
        '---------------------------------------------------
        If nowpage < page_count Then
            uubb = uubb & "<a href=""" & web_url & parameter & "page_ye=" & (nowpage + 1) & """ ><img src=""" & url() & "web_css/button_img/16.gif"" style=""margin-right: 5px;margin-left: 5px;"" border=""0""/></a>"
        Else
            uubb = uubb + "<img src=""" + url() + "web_css/button_img/16.gif"" style=""margin-right: 5px;margin-left: 5px;""/>"
        End If
        '---------------------------------------------------
        If nowpage < page_count Then
            uubb = uubb & "<a href=""" & web_url & parameter & "page_ye=" & page_count & """ ><img src=""" & url() & "web_css/button_img/15.gif""  border=""0""/></a>"
        Else
            uubb = uubb + "<img src=""" + url() + "web_css/button_img/15.gif"" />"
        End If

        uubb = uubb + "</div>"

        web_page = uubb
    End Function
    ''' <summary>
    ''' 创建函数：高级广告选择系统
    ''' </summary>
    ''' <param name="a">第一个参数为优先选择项目</param>
    ''' <param name="b">第二个参数为当第一个参数为False时选择的内容</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function a_control_href(ByVal a As String, ByVal b As String) As String
        ' Only the exact string "False" selects b; any other value of a, including empty, is
        ' returned itself.
        If a = "False" Then
            a_control_href = b
        Else
            a_control_href = a
        End If
    End Function
    ''' <summary>
    ''' 创建函数：加载文章远程图片
    ''' </summary>
    ''' <param name="sing">文章内容</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function loadwebimg(ByVal sing As String) As String
        Dim re_img As Object = Regex.Matches(sing, "<img(.*?)>", RegexOptions.IgnoreCase)
        Dim aa As String = ""
        For i As Object = 0 To re_img.count - 1
            If re_img.item(i).value.Contains("http://") Then
                aa = aa & re_img.item(i).value
            End If
        Next
        ' Extracts each double-quoted src value from the collected tags; single-quoted or unquoted
        ' src attributes are not matched.
        Dim http_img As Object = Regex.Matches(aa, "src=""(.*?)""", RegexOptions.IgnoreCase)
        Dim http_img_in As String
        For i As Object = 0 To http_img.count - 1

            http_img_in = http_img.item(i).value
            ' Strips "src=" and the quotes, leaving the bare address to download.
            http_img_in = Regex.Replace(http_img_in, "src=", "", RegexOptions.IgnoreCase)
            http_img_in = Replace(http_img_in, """", "")

            ''--------------DATE200--------------------
            Try
                Dim intFileLength As Int32 = 0
                Dim objRequest As System.Net.WebRequest = System.Net.HttpWebRequest.Create(http_img_in)
                objRequest.Method = "HEAD"
                Dim objResponse As System.Net.WebResponse = objRequest.GetResponse()
                ' A HEAD request reads the size first; a missing Content-Length converts to 0, so
                ' such images still pass the size check below.
                intFileLength = Convert.ToInt32(objResponse.Headers.Get("CONTENT-LENGTH")) '这里获取了文件的大小 
                objResponse.Close()

                ' Only images under 200000 bytes are copied locally; larger ones keep their remote
                ' address.
                If intFileLength < 200000 Then

                    ''-----------调取文章图片保存----------------------------
                    '文件日期
                    Dim fd, ff As String
                    Dim fe As String
                    fd = DateTime.Now.ToString("yyyyMMdd")
                    ff = DateTime.Now.ToString("yyyyMMddHHmmss_ffff")
                    fe = http_img_in.Substring(http_img_in.LastIndexOf("."))
                    If Not Regex.IsMatch(fe, "^\.(jpg|jpeg|gif|png|bmp)$", RegexOptions.IgnoreCase) Then
                        fe = ".jpg"
                    End If
                    ' The image folder and a per-day subfolder named yyyyMMdd are created on
                    ' demand under the site root.
                    If System.IO.Directory.Exists(HttpContext.Current.Server.MapPath(url() + "file_editorfile/image")) Then
                    Else
                        System.IO.Directory.CreateDirectory(HttpContext.Current.Server.MapPath(url() + "file_editorfile/image"))
                    End If
                    If System.IO.Directory.Exists(HttpContext.Current.Server.MapPath(url() + "file_editorfile/image/" + fd)) Then
                    Else
                        System.IO.Directory.CreateDirectory(HttpContext.Current.Server.MapPath(url() + "file_editorfile/image/" + fd))
                    End If
                    Dim smaill As System.Net.WebClient = New System.Net.WebClient
                    ' The file name is a timestamp down to ten-thousandths of a second plus the
                    ' extension.
                    smaill.DownloadFile(http_img_in, HttpContext.Current.Server.MapPath(url() + "file_editorfile/image/" + fd + "/" + ff + fe))
                    ' Regex.Escape makes the address match literally, and every occurrence in the
                    ' content is replaced with the local path; a failure for one image is
                    ' swallowed and leaves that address unchanged.
                    sing = Regex.Replace(sing, Regex.Escape(http_img_in), url() + "file_editorfile/image/" + fd + "/" + ff + fe, RegexOptions.IgnoreCase)

                End If

            Catch ex As Exception

            End Try
            ''--------------DATE200--------------------
        Next

        loadwebimg = sing

    End Function
    ''' <summary>
    ''' 创建函数：http请求函数
    ''' </summary>
    ''' <param name="url">请求网址</param>
    ''' <param name="charset">文件字符集</param>
    ''' <param name="method">请求模式</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function get_htmlcode(ByVal url As Object, ByVal charset As Object, ByVal method As String)
        Try
            ' Uses the late-bound COM msxml2.xmlhttp object, so the server must have MSXML
            ' registered; any failure returns an empty string.
            Dim Post As Object = CreateObject("msxml2.xmlhttp")
            With Post
                ' Inside this method url is the parameter, not the url() site-root function; False
                ' makes the request synchronous.
                .open(method, url, False)
                .send()
                ' The raw response bytes are decoded by get_htmltext with the caller's charset
                ' rather than any charset the server sends.
                get_htmlcode = get_htmltext(.responsebody, CStr(charset))
            End With
            Post = Nothing
        Catch ex As Exception
            get_htmlcode = ""
        End Try
    End Function
    ''' <summary>
    ''' 创建函数：http请求函数
    ''' </summary>
    ''' <param name="body"></param>
    ''' <param name="charset"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function get_htmltext(ByVal body As Object, ByVal charset As String)
        Try
            Dim objstream As Object = CreateObject("adodb.stream")
            ' Type 1 is binary and mode 3 is read/write, so the raw bytes can be written and read
            ' back as text.
            objstream.type = 1
            objstream.mode = 3
            objstream.open()
            objstream.write(body)
            ' ADODB.Stream allows changing Type only at position 0, so the stream is rewound
            ' before switching to text.
            objstream.position = 0
            objstream.type = 2
            ' The charset must be set after switching to text; readtext then decodes the whole
            ' buffer with it, and any failure returns an empty string.
            objstream.charset = charset
            get_htmltext = objstream.readtext()
            objstream.Close()
            objstream = Nothing
        Catch ex As Exception
            get_htmltext = ""
        End Try
    End Function
    ''' <summary>
    ''' 创建函数：首页的关键字优化数据
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function search_sing() As String
        Try
            ' The checks below run in sequence and most assign rather than append, so a later
            ' matching rule replaces an earlier breadcrumb; nothing matching leaves the result
            ' Nothing.
            If query_string("new_lei") <> "" Then
                search_sing = ""
                ' A category with a non-zero parent gets "parent link &gt; own title", e.g.
                ' new_lei=5 under parent 2 yields a link to new_lei=2 followed by category 5's
                ' title.
                If tables("select new_lei_fid from wn_new_lei where new_lei_id=" + sql_number(query_string("new_lei"))).rows(0).item("new_lei_fid") <> 0 Then

                    search_sing += "<a href=news_tables.aspx?new_lei=" & tables("select new_lei_fid from wn_new_lei where new_lei_id=" + sql_number(query_string("new_lei"))).rows(0).item("new_lei_fid") & ">" & tables("select new_lei_bt from wn_new_lei where new_lei_id=" & tables("select new_lei_fid from wn_new_lei where new_lei_id=" + sql_number(query_string("new_lei"))).rows(0).item("new_lei_fid")).rows(0).item("new_lei_bt") & "</a>&nbsp;&gt;&nbsp;" & tables("select new_lei_bt from wn_new_lei where new_lei_id=" + sql_number(query_string("new_lei"))).rows(0).item("new_lei_bt")

                Else

                    search_sing = search_sing + tables("select new_lei_bt from wn_new_lei where new_lei_id=" + sql_number(query_string("new_lei"))).rows(0).item("new_lei_bt")

                End If
            End If

            ' An article builds its breadcrumb from its main category link and then either its
            ' sub-category and title or just its title.
            If query_string("new_id") <> "" Then

                '其实这里只要取出一个分类编号，然后分类表中找他的路径即可，目前全部加入是0-20，影响效率，先加入作为通用代码
                search_sing = "<a href=news_tables.aspx?new_lei=" & tables("select new_flei from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_flei") & ">" & tables("select new_lei_bt from wn_new_lei where new_lei_id=" & tables("select new_flei from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_flei")).rows(0).item("new_lei_bt") & "</a>"

                '如果有大字段分类，新闻主题查询
                If tables("select new_zlei from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_zlei") <> "False" Then

                    search_sing += "&nbsp;&gt;&nbsp;<a href=news_tables.aspx?new_lei=" & tables("select new_zlei from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_zlei") & ">" & tables("select new_lei_bt from wn_new_lei where new_lei_id=" & tables("select new_zlei from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_zlei")).rows(0).item("new_lei_bt") & "</a>&nbsp;&gt;&nbsp;" & tables("select new_bt from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_bt")

                Else

                    search_sing += "&nbsp;&gt;&nbsp;" & tables("select new_bt from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_bt")

                End If
            End If
            ' A product category replaces any article breadcrumb with a fixed label plus the
            ' category title.
            If query_string("cp_lei") <> "" Then

                '其实这里只要取出一个分类编号，然后分类表中找他的路径即可，目前全部加入是0-20，影响效率，先加入作为通用代码
                search_sing = "商品分类&nbsp;&gt;&nbsp;" & tables("select cp_lei_bt from wn_cp_lei where cp_lei_id=" + sql_number(query_string("cp_lei"))).rows(0).item("cp_lei_bt")

            End If
            ' Search pages get fixed labels regardless of other parameters.
            If query_string("web_dh_sou_lei") = "news_tables" Then
                search_sing = "站内搜索&nbsp;&gt;&nbsp;文章搜索"
            End If

            If query_string("cp_id") <> "" Then


                ' A product breadcrumb is main category, then sub-category when cp_zlei is
                ' non-empty, then a fixed label.
                search_sing = Me.tables("select cp_lei_bt from wn_cp_lei where cp_lei_id=" & tables("select * from wn_cp where cp_id=" + sql_number(query_string("cp_id"))).rows(0).item("cp_flei")).rows(0).item("cp_lei_bt")

                '如果有大字段分类，新闻主题查询
                If tables("select cp_zlei from wn_cp where cp_id=" + sql_number(query_string("cp_id"))).rows(0).item("cp_zlei") <> "" Then

                    search_sing += "&nbsp;&gt;&nbsp;" & Me.tables("select cp_lei_bt from wn_cp_lei where cp_lei_id=" & tables("select cp_zlei from wn_cp where cp_id=" + sql_number(query_string("cp_id"))).rows(0).item("cp_zlei")).rows(0).item("cp_lei_bt")

                End If
                search_sing = search_sing + "&nbsp;&gt;&nbsp;商品介绍"
            End If
            If query_string("web_dh_sou_lei") = "shop_tables" Then
                search_sing = "站内搜索&nbsp;&gt;&nbsp;商品搜索"
            End If
            If query_string("wz_id") <> "" Then
                search_sing = tables("select wz_bt from wn_wz where wz_id=" + sql_number(query_string("wz_id"))).rows(0).item("wz_bt")

            End If
            ' Path checks are case-sensitive substring tests on the absolute path and override
            ' everything built above.
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("shoptrolley.aspx") = "True" Then
                search_sing = "购物车"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("message.aspx") = "True" Then
                search_sing = "留言本"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("usercontrolpanel.aspx") = "True" Then
                search_sing = "会员管理中心"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("UserRegister.aspx") = "True" Then
                search_sing = "会员注册"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("User_Login.aspx") = "True" Then
                search_sing = "会员登录"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("User_RetakePassword.aspx") = "True" Then
                search_sing = "申请密码找回"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("Shop_Goods.aspx") = "True" Then
                search_sing = "在线订单"
            End If
            ' "hop_tables.aspx" matches both "Shop_tables.aspx" and "shop_tables.aspx" because the
            ' first letter is left out.
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("hop_tables.aspx") = "True" Then
                search_sing = "商品列表"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("UserForm.aspx") = "True" Then
                search_sing = "自定义表单"
            End If
            ' "map.aspx" also matches any page whose name ends in map.aspx.
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("map.aspx") = "True" Then
                search_sing = "网站地图"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("BBS_Panel.aspx") = "True" Then
                search_sing = "<a href=""BBS_Panel.aspx"">论坛</a>"
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("BBS_Tables.aspx") = "True" Then
                search_sing = "<a href=""BBS_Panel.aspx"">论坛</a> > " & tables("select top 1 bbs_lei_name from wn_bbs_lei where bbs_lei_id=" & sql_number(query_string("bbs_category_id"))).rows(0).item("bbs_lei_name")
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("BBS_Text.aspx") = "True" Then
                search_sing = "<a href=""BBS_Panel.aspx"">论坛</a> > " & tables("select top 1 bbs_text_title from wn_bbs_text where bbs_text_id=" & sql_number(query_string("text_id"))).rows(0).item("bbs_text_title")
            End If
            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("BBS_Select.aspx") = "True" Then
                search_sing = "<a href=""BBS_Panel.aspx"">论坛</a> > " & "主题搜索"
            End If

            If HttpContext.Current.Request.Url.AbsolutePath.ToString.Contains("BBS_Publish.aspx") = "True" Then
                If query_string("update_text_id") <> "" Then
                    search_sing = "<a href=""BBS_Panel.aspx"">论坛</a> > " & "编辑主题 > " + "<a href=""BBS_Text.aspx?text_id=" + query_string("update_text_id") + """>" & tables("select top 1 bbs_text_title from wn_bbs_text where bbs_text_id=" & sql_number(query_string("update_text_id"))).rows(0).item("bbs_text_title") & "</a>"
                Else
                    search_sing = "<a href=""BBS_Panel.aspx"">论坛</a> > " + "<a href=""BBS_Tables.aspx?bbs_category_id=" + query_string("bbs_category_id") + """ >" & tables("select top 1 bbs_lei_name from wn_bbs_lei where bbs_lei_id=" + sql_number(query_string("bbs_category_id"))).rows(0).item("bbs_lei_name") & "</a> > 发帖"
                End If
            End If


        Catch ex As Exception
            ' Any failure, such as a missing row or a non-numeric id in sql_number, sends the
            ' browser to Server_Error.aspx under the site root.
            HttpContext.Current.Response.Redirect(url() + "Server_Error.aspx")
        End Try


    End Function
    ''' <summary>
    ''' 创建函数：SQL万能分页
    ''' </summary>
    ''' <param name="count">提取信息的总数</param>
    ''' <param name="item">取所有条中第几条，意思就是以什么为基础</param>
    ''' <param name="form">从哪个表中提取信息</param>
    ''' <param name="column">以什么字段的那一条为基础</param>
    ''' <param name="page">要输出的分页，意思就是输出第几页</param>
    ''' <param name="where">添加一些条件</param>
    ''' <param name="order">添加一些排列条件</param>
    ''' <param name="catgory">具体算法</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sql_page(ByVal count As String, ByVal item As String, ByVal form As String, ByVal column As String, ByVal page As String, ByVal where As String, ByVal order As String, ByVal catgory As String) As String
        ' page becomes a whole number of at least 1, e.g. "0" or "" gives 1 and "3.9" gives 3.
        If Val(page) < 1 Then
            page = 1
        Else
            page = Int(Val(page))
        End If
        ' Page 1 needs no offset: the top count rows with column > 0; where must start with "and"
        ' or be empty, and order is a full ORDER BY clause.
        If page = 1 Then
            sql_page = "select top " + count + " " + item + " from " + form + " where " + column + ">0 " + where + " " + order & ""

        Else
            ' Method "1" unions the first (page-1)*count rows with the first page*count rows and
            ' keeps groups seen once, e.g. page 3 and count 10 keep rows 21 to 30; item must be a
            ' column list that can be grouped and must include column.
            If catgory = "1" Then
                sql_page = "select " & item & " from ("
                sql_page = sql_page & "select * from (select top " & (page - 1) * count & " " & item & " from " & form & " where " & column & " > 0 " & where & " " & order & ") as a"
                sql_page = sql_page & " union all "
                sql_page = sql_page & "select * from (select top " & (page) * count & " " & item & " from " & form & " where " & column & " > 0 " & where & " " & order & ") as b"
                sql_page = sql_page & ") a group by " & item & " HAVING count(" & column & ")=1 " & order & ""
            Else
                ' Other methods take the count rows whose column is below the smallest column
                ' value among the first (page-1)*count rows in descending order; order is ignored
                ' here, so column must be unique and pages always run in descending column order.
                sql_page = "select top " + count + " " + item + " from " + form + " where " + column + "<"

                sql_page = sql_page & "(select min(" & column & ") from (select top " & (page - 1) * count & " " & column & " from " & form & " where " & column & ">0 " & where & " order by " & column & " desc) A)" & where & " order by " & column & " desc"

            End If

        End If


    End Function
    ''' <summary>
    ''' 创建函数：检测会员是否登陆
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function user_login_boolean() As Boolean
        ' Logged in means the session flag is True and the session belongs to this site root as
        ' given by url().
        If HttpContext.Current.Session("user_longin") = True And HttpContext.Current.Session("user_url") = url() Then
            user_login_boolean = True
        Else
            user_login_boolean = False
        End If
    End Function
    ''' <summary>
    ''' 创建函数：合并地址栏
    ''' </summary>
    ''' <param name="a">为0时候表示获取所有串Else获取输入串</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function urlrecombination(ByVal a As String) As String
        Dim new_lei_th As String
        ' new_lei is carried into the generated URL only when present; otherwise the concatenation
        ' below contributes nothing for it.
        If query_string("new_lei") <> "" Then
            new_lei_th = "new_lei=" & query_string("new_lei") & "&"
        End If

        '控制文章列表搜索筛选的搜索查询
        Dim sou_type As String
        Dim sou_list() As String
        sou_type = query_string("sou")
        Dim sou_sql As String
        sou_sql = ""
        Dim in_list() As String
        Dim in_type As String
        in_type = ""
        ' sou has the form "name∷value,name∷value|name∷value": the left part holds the current
        ' filters and the right part the one being chosen.
        If sou_type <> "" Then

            ' The right part must contain ∷, otherwise sou_list(1) below throws.
            If sou_type.Contains("|") Then
                Dim st_1 As String = sou_type.Split("|")(0)
                in_list = st_1.Split(",")
                Dim st_2 As String = sou_type.Split("|")(1)
                sou_list = st_2.Split("∷")
                For i As Integer = 0 To in_list.Length - 1
                    ' Current filters for other names are kept, while any filter containing the
                    ' chosen name is dropped so it can be replaced, e.g.
                    ' "color∷red,size∷L|color∷blue" keeps "size∷L".
                    If in_list(i).Length > 0 And in_list(i).Contains(sou_list(0)) = False Then
                        sou_sql = sou_sql + " and new_annex like'%" + in_list(i).Replace("'", "''") + "%'"
                        in_type = in_type + in_list(i) + ","
                    End If
                Next

                ' A choice whose value contains 不限 only removes the old filter; any other choice
                ' is added both to the SQL and, URL-encoded, to the new sou value.
                If sou_list(1).Contains("不限") = "False" Then
                    sou_sql = sou_sql + " and new_annex like '%" + sou_type.Split("|")(1).Replace("'", "''") + "%'"
                    in_type = in_type + HttpContext.Current.Server.UrlEncode(sou_type.Split("|")(1))
                End If


            Else
                ' Without a pipe every non-empty item becomes a filter, but in_type stays empty,
                ' so the generated URL carries an empty sou.
                in_list = sou_type.Split(",")
                For i As Integer = 0 To in_list.Length - 1
                    If in_list(i).Length > 0 Then
                        sou_sql = sou_sql + " and new_annex like'%" + in_list(i).Replace("'", "''") + "%'"
                        in_type = ""
                    End If
                Next
            End If


        End If
        ' "1" returns the SQL fragment of "and new_annex like" conditions; any other value returns
        ' the news_tables.aspx URL with the rebuilt sou.
        If (a = "1") Then
            urlrecombination = sou_sql
        Else
            urlrecombination = "news_tables.aspx?" + new_lei_th + "sou=" + in_type
        End If

    End Function
    ''' <summary>
    ''' 创建函数：文章自定义文章筛选
    ''' </summary>
    ''' <param name="newsid">筛选的文章编号，一般当前编号</param>
    ''' <param name="newsitem">筛选的字符</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function news_annex_item(ByVal newsid As String, ByVal newsitem As String) As String
        Try
            ' Parentheses in the item name are escaped so names like "size(cm)" match literally;
            ' other regex metacharacters are not escaped.
            newsitem = newsitem.Replace("(", "\(")
            newsitem = newsitem.Replace(")", "\)")
            If newsid <> "" Then
                ' new_annex stores entries as "name∷value" separated by ‖; a trailing ‖ is
                ' appended so the last entry also ends with one.
                Dim a As String = tables("select new_annex from wn_new where new_id=" + sql_number(newsid)).rows(0).item("new_annex") & "‖"
                ' The first "name∷...‖" match is taken, e.g. "color∷red‖size∷L‖" with "size" gives
                ' "size∷L‖"; the pattern is not anchored, so a name that ends another name can
                ' match inside it.
                a = Regex.Match(a, newsitem + "∷(.*?)‖", RegexOptions.IgnoreCase).Groups(0).Value
                a = a.Replace("‖", "")
                ' The value after ∷ is returned, "L" in the example; no match makes Split return
                ' one element, the index throws and the function returns Nothing.
                news_annex_item = a.Split("∷")(1)
            ElseIf query_string("new_id") <> "" Then
                Dim a As String = tables("select new_annex from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_annex") & "‖"
                a = Regex.Match(a, newsitem + "∷(.*?)‖", RegexOptions.IgnoreCase).Groups(0).Value
                a = a.Replace("‖", "")
                news_annex_item = a.Split("∷")(1)
            End If
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' 创建函数：文章权限判断
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function newslook_Power() As String
        Try
            ' "True" marks a publicly readable category; any other value is read as the minimum
            ' member level id.
            Dim jz As String = "True"
            If query_string("new_id") <> "" Then
                jz = tables("select new_flei from wn_new where new_id=" + sql_number(query_string("new_id"))).rows(0).item("new_flei")
                jz = tables("select new_lei_look from wn_new_lei where new_lei_id=" + jz).rows(0).item("new_lei_look")
            End If
            ' When both new_id and new_lei are given, the category from new_lei decides.
            If query_string("new_lei") <> "" Then
                jz = tables("select new_lei_look from wn_new_lei where new_lei_id=" + sql_number(query_string("new_lei"))).rows(0).item("new_lei_look")
            End If
            ' Readers who are not logged in, or whose session belongs to another site root, get an
            ' alert and are sent to the login page with the current URL as urlfrom.
            If jz <> "True" Then
                If user_login_boolean() = False Then
                    HttpContext.Current.Response.Write("<script>alert('对不起！此分类只对会员公开，请先注册或登陆 。');document.location.href='User_Login.aspx?urlfrom=" + HttpUtility.JavaScriptStringEncode(HttpContext.Current.Request.Url.ToString) + "';</script>")
                    HttpContext.Current.Response.End()
                ElseIf HttpContext.Current.Session("user_url") <> url() Then
                    HttpContext.Current.Response.Write("<script>alert('对不起！会员登录路径有误，请重新登录。');document.location.href='User_Login.aspx?urlfrom=" + HttpUtility.JavaScriptStringEncode(HttpContext.Current.Request.Url.ToString) + "';</script>")
                    HttpContext.Current.Response.End()
                Else
                    ' The member's level id must be at least the category's value compared as
                    ' integers; a lower level gets an alert naming the required level and is sent
                    ' to index.aspx.
                    If Int(HttpContext.Current.Session("user_catgory_id")) < Int(jz) Then
                        HttpContext.Current.Response.Write("<script>alert('对不起！本类文章只对[" & tables("select user_lei_name from wn_user_lei where user_lei_id=" + jz).rows(0).item("user_lei_name") & "]以上会员公开。');document.location.href='index.aspx';</script>")
                        HttpContext.Current.Response.End()
                    End If
                End If
            End If
        Catch ex As System.Threading.ThreadAbortException
            ' Response.End throws ThreadAbortException; it is rethrown so an intended stop is not
            ' turned into the error-page redirect below.
            Throw
        Catch ex As Exception
            HttpContext.Current.Response.Redirect(url() + "Server_Error.aspx")
        End Try


    End Function
    ''' <summary>
    ''' 创建函数：缩略图控件
    ''' </summary>
    ''' <param name="originalImagePath">原图存储路径</param>
    ''' <param name="thumbnailPath">缩略图存储路径</param>
    ''' <param name="width">宽度</param>
    ''' <param name="height">高度</param>
    ''' <param name="mode">处理模式：HW、指定高宽缩放；W、指定宽，高按比例；H、指定高，宽按比例；cutWH、指定高宽整图缩略；Cut、指定高宽裁减。 </param>
    ''' <remarks></remarks>
    Shared Sub MakeThumbnail(ByVal originalImagePath As String, ByVal thumbnailPath As String, ByVal width As Integer, ByVal height As Integer, ByVal mode As String)

        ' The source file stays open until Dispose near the end of this method.
        Dim originalImage As System.Drawing.Image = System.Drawing.Image.FromFile(originalImagePath)

        Dim towidth As Integer = width
        Dim toheight As Integer = height

        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim ow As Integer = originalImage.Width
        Dim oh As Integer = originalImage.Height

        ' Any mode not listed keeps the requested width and height, the same as "HW".
        Select Case mode
            Case "HW" '指定高宽缩放（可能变形）                
                towidth = width
                toheight = height
            Case "W" '指定宽，高按比例                    
                towidth = width
                ' Integer arithmetic on the ratio, e.g. an 800×600 source with width 200 gives
                ' height 600×200/800 = 150.
                toheight = originalImage.Height * width / originalImage.Width
            Case "H" '指定高，宽按比例
                toheight = height
                towidth = originalImage.Width * height / originalImage.Height
            Case "cutWH"      '指定高宽裁减（不变形），整图缩略图
                ' Fits the whole image inside the box keeping its ratio and never enlarges, e.g.
                ' 800×600 into 200×200 gives 200×150, while 100×80 stays 100×80.
                If originalImage.Width > width Or originalImage.Height > height Then
                    If originalImage.Width > originalImage.Height Then
                        towidth = width
                        toheight = originalImage.Height / originalImage.Width * towidth
                    Else
                        toheight = height
                        towidth = originalImage.Width / originalImage.Height * toheight
                    End If
                Else
                    towidth = originalImage.Width
                    toheight = originalImage.Height
                End If
            Case "Cut" '指定高宽裁减（不变形）
                '如果实际图片的比例大于生成图片的比例，则以高为准，否则反之。
                If (originalImage.Width / originalImage.Height) > (towidth / toheight) Then
                    oh = originalImage.Height
                    ow = originalImage.Height * towidth / toheight
                    y = 0
                    x = (originalImage.Width - ow) / 2
                Else
                    ow = originalImage.Width
                    oh = originalImage.Width * height / towidth
                    x = 0
                    y = (originalImage.Height - oh) / 2
                End If
        End Select

        ' The new bitmap has the computed target size, and the chosen source rectangle is scaled
        ' into it.
        Dim bitmap As System.Drawing.Image = New System.Drawing.Bitmap(towidth, toheight)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bitmap)

        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        ' The canvas is cleared before drawing, so any area not covered by the drawn image keeps
        ' the cleared colour.
        g.Clear(System.Drawing.Color.Transparent)
        g.DrawImage(originalImage, New System.Drawing.Rectangle(0, 0, towidth, toheight),
                    New System.Drawing.Rectangle(x, y, ow, oh),
                    System.Drawing.GraphicsUnit.Pixel)

        ' The thumbnail is always written as JPEG, whatever the extension in thumbnailPath.
        bitmap.Save(thumbnailPath, System.Drawing.Imaging.ImageFormat.Jpeg)

        originalImage.Dispose()
        bitmap.Dispose()
        g.Dispose()

    End Sub

End Class
