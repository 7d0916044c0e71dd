Imports System.Web
Imports System.Web.Security
Imports System.Xml
Imports System.Web.Caching
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.Mail
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Web.SessionState
Imports System.Xml.XPath
Imports System.Web.Profile
Imports Microsoft.VisualBasic


Partial Public Class parrot_admin_StyleControl
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Public ubb As New functionubb
    Public diyclass_tb As New DataTable
    Public diycss_array(), diyascx_array(), diyjs_array() As String

    ''' <summary>
    ''' Both paths go through GetFullPath, which resolves any ".." segments. The base folder's
    ''' trailing separators are trimmed and exactly one is added back, so a base of
    ''' "C:\site\web_html" becomes "C:\site\web_html\". A sibling such as "C:\site\web_html2\a.html"
    ''' then fails the prefix test. The comparison ignores case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal fullPath As String, ByVal baseFolder As String) As Boolean
        Dim basePath As String = System.IO.Path.GetFullPath(baseFolder).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
        Return System.IO.Path.GetFullPath(fullPath).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The same template name has to resolve inside two folders: as an .html file inside web_html
    ''' and as an .aspx file inside the parent folder. For example, "../x" gives
    ''' "web_html/../x.html", which resolves outside web_html, so the check returns False.
    ''' </summary>
    Private Function IsTemplatePathValid(ByVal templateName As String) As Boolean
        Return IsInsideFolder(Server.MapPath("../web_html/" & templateName & ".html"), Server.MapPath("../web_html")) AndAlso IsInsideFolder(Server.MapPath("../" & templateName & ".aspx"), Server.MapPath(".."))
    End Function

    ''' <summary>
    ''' Turns editor markup with bracketed tokens into ASP.NET page source. It strips form tags,
    ''' expands the paired include, CSS, JS, ad, execute and system markers, and swaps fixed tokens
    ''' for links, scripts, iframes or inline expressions. It then adds tokens specific to the
    ''' current path value and hands every leftover piece to ubb.replace_code.
    ''' </summary>
    Function html_code(ByVal sing As String) As String
        ' Removes opening and closing form tags, since ".?" allows the slash. The only form left
        ' in the result is then the one built from the FormServer tokens further down.
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "<.?form([\s\S]*?)>", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' "[!--|name|--]" becomes a server-side include of "user_aspx/name.pj". The two halves are
        ' replaced separately, so the text between them passes through unchanged as the file name.
        sing = Replace(sing, "[!--|", "<!--#include file=" & Chr(34) & "user_aspx/")
        sing = Replace(sing, "|--]", ".pj" & Chr(34) & "-->")
        ' "[!-Css-|name|-Css-]" becomes a stylesheet link to "user_css/name.css". The JS pair
        ' below works the same way and gives a script tag for "user_js/name.js".
        sing = Replace(sing, "[!-Css-|", "<link href=" & Chr(34) & "user_css/")
        sing = Replace(sing, "|-Css-]", ".css" & Chr(34) & " rel=" & Chr(34) & "stylesheet" & Chr(34) & " type=" & Chr(34) & "text/css" & Chr(34) & "/>")
        sing = Replace(sing, "[!-Js-|", "<script src=" & Chr(34) & "user_js/")
        sing = Replace(sing, "|-Js-]", ".js" & Chr(34) & " type=" & Chr(34) & "text/javascript" & Chr(34) & "></script>")
        ' The text between the AD markers becomes the argument of an inline ubb.guanguao call,
        ' which is evaluated when the generated page runs.
        sing = Replace(sing, "[!-AD-|", "<%=ubb.guanguao(")
        sing = Replace(sing, "|-AD-!]", ")%>")
        ' The text between the EXECUTE markers becomes the path passed to server.execute, with
        ' "&way=aspx" appended to it.
        sing = Replace(sing, "[!-EXECUTE-|", "<%server.execute(" & Chr(34))
        sing = Replace(sing, "|-EXECUTE-!]", "&way=aspx" & Chr(34) & ")%>")
        Dim Rnd As New Random
        Dim RndStr As String
        ' Random.Next excludes its upper bound, so this yields a five-digit number from 10000 to
        ' 99998. VB converts it to text implicitly. It keeps element ids from different saves
        ' apart.
        RndStr = Rnd.Next(10000, 99999)
        ' Only the opening system marker is a plain replace. Each closing marker is handled in the
        ' loop so that every iframe gets its own id.
        sing = Replace(sing, "[!-Sys-|", "<iframe src=" & Chr(34) & "user_system/")
        Dim SysNo As Integer = 0
        ' Each closing "|-Sys-!]" is replaced with iframe attributes, a numbered id and a matching
        ' resize function. For example, with RndStr 48213, two markers give ids diy_system_48213_1
        ' and diy_system_48213_2, with functions runResizeTask_48213_1 and runResizeTask_48213_2.
        Dim SysIndex As Integer = sing.IndexOf("|-Sys-!]", StringComparison.Ordinal)
        Do While SysIndex >= 0
            SysNo += 1
            Dim SysId As String = RndStr & "_" & SysNo
            ' The 8 in SysIndex + 8 is the length of "|-Sys-!]", so the text after the marker is
            ' kept unchanged. Each function calls doReSize and then reschedules itself every 1000
            ' ms.
            sing = sing.Substring(0, SysIndex) & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " scrolling=" & Chr(34) & "No" & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & " id=" & Chr(34) & "diy_system_" & SysId & Chr(34) & " style=" & Chr(34) & "margin-top: 5px;" & Chr(34) & "></iframe><script src=" & Chr(34) & "web_js/web_iframe_autoheight.js" & Chr(34) & "></script><script>function runResizeTask_" & SysId & "(iframename){doReSize(" & Chr(34) & "diy_system_" & SysId & Chr(34) & ");setTimeout(" & Chr(34) & "runResizeTask_" & SysId & "()" & Chr(34) & ",1000);}runResizeTask_" & SysId & "();</script>" & sing.Substring(SysIndex + 8)
            ' The search resumes at the old index. The inserted text does not contain the marker,
            ' so the loop moves forward and stops when no marker is left.
            SysIndex = sing.IndexOf("|-Sys-!]", SysIndex, StringComparison.Ordinal)
        Loop

        ' Strips every runat="server" from the user's markup. This happens before the form tag
        ' below is inserted, so that inserted tag keeps its own runat attribute.
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(runat=" & Chr(34) & "server" & Chr(34) & ")", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim CodeStart As New Regex("(\[\!--FormServer--\])", RegexOptions.IgnoreCase)
        Dim CodeStartStr As String = "<form id=" & Chr(34) & "form1" & Chr(34) & " runat=" & Chr(34) & "server" & Chr(34) & ">"
        ' The count argument of 1 means only the first FormServer token becomes the server form
        ' tag.
        sing = CodeStart.Replace(sing, CodeStartStr, 1)
        Dim CodeEnd As New Regex("(\[\!--\/FormServer--\])", RegexOptions.IgnoreCase)
        Dim CodeEndStr As String = "</" & "form" & ">"
        ' The position of the last closing token is found in a lower-cased copy. Replace then
        ' starts at that index with a count of 1, so only the last closing token becomes
        ' "</form>". Earlier closing tokens, or one at index 0, stay in the text and later go
        ' through Split.
        Dim CodeEndIndex As Integer = sing.ToLower().LastIndexOf("[!--/formserver--]")
        If (CodeEndIndex > 0) Then
            sing = CodeEnd.Replace(sing, CodeEndStr, 1, CodeEndIndex)
        End If
        ' Each of these fixed tokens becomes a stylesheet link to a file in web_css.
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--Background--\])", "<link href=" & Chr(34) & "web_css/bj_body.css" & Chr(34) & " rel=" & Chr(34) & "stylesheet" & Chr(34) & " type=" & Chr(34) & "text/css" & Chr(34) & "/>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--BodyCss--\])", "<link href=" & Chr(34) & "web_css/body.css" & Chr(34) & " rel=" & Chr(34) & "stylesheet" & Chr(34) & " type=" & Chr(34) & "text/css" & Chr(34) & "/>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--ButtonCss--\])", "<link href=" & Chr(34) & "web_css/button.css" & Chr(34) & " rel=" & Chr(34) & "stylesheet" & Chr(34) & " type=" & Chr(34) & "text/css" & Chr(34) & "/>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--StringCss--\])", "<link href=" & Chr(34) & "web_css/string.css" & Chr(34) & " rel=" & Chr(34) & "stylesheet" & Chr(34) & " type=" & Chr(34) & "text/css" & Chr(34) & "/>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--TextBoxCss--\])", "<link href=" & Chr(34) & "web_css/textbox.css" & Chr(34) & " rel=" & Chr(34) & "stylesheet" & Chr(34) & " type=" & Chr(34) & "text/css" & Chr(34) & "/>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--LazyLoad--\])", "<script type=" & Chr(34) & "text/javascript" & Chr(34) & " src=" & Chr(34) & "web_js/lazyload/jquery.js" & Chr(34) & "></script> <script type=" & Chr(34) & "text/javascript" & Chr(34) & " src=" & Chr(34) & "web_js/lazyload/jquery.lazyload.js" & Chr(34) & "></script>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' The title is not fixed at save time. The generated page reads pz_name from
        ' web_config.xml on every request.
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--Title--\])", "<%=ubb.xml_tables(" & Chr(34) & "web_config.xml" & Chr(34) & ", " & Chr(34) & "pz_name" & Chr(34) & ")%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Slogan, Keywords and Description refer to members of the generated page. In the diyaspx_
        ' branch of ImageButton1_Click they are declared in the inline script; for other pages,
        ' the page's own directive has to supply them.
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--Slogan--\])", "<%=Slogan%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--Keywords--\])", "<%=Keywords%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--Description--\])", "<%=Description%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--Search_sing--\])", "<%=ubb.search_sing%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' The QQ token is expanded only when the setting reads exactly "True". Otherwise it is
        ' left in place and reaches replace_code through the split below.
        If ubb.xml_tables("red_parrot.xml", "parrot_qqkefu") = "True" Then
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--QQ--\])", "<%Server.Execute(" & Chr(34) & "web_aspx/web_qq_tbao.aspx" & Chr(34) & ")%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End If
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--shoptrolley--\])", "<%Server.Execute(" & Chr(34) & "web_aspx/web_shoptrolley.aspx" & Chr(34) & ")%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        ' The login iframe is given the current request URL, URL-encoded when the generated page
        ' runs.
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--UserLogin--\])", "<iframe marginheight=" & Chr(34) & "0" & Chr(34) & " src=" & Chr(34) & "web_aspx/web_user_login.aspx?urlfrom=<%=System.Web.HttpUtility.UrlEncode(Request.Url.ToString)%>" & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & " width=" & Chr(34) & "980" & Chr(34) & " height=" & Chr(34) & "29" & Chr(34) & " marginwidth=" & Chr(34) & "0" & Chr(34) & " scrolling=" & Chr(34) & "no" & Chr(34) & "></iframe>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' The survey iframe uses the fixed id check_iframe. Its height is re-measured every 1000
        ' ms by the self-rescheduling runResizeTask.
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--check--\])", "<iframe src=" & Chr(34) & "web_aspx/web_diaocha.aspx" & Chr(34) & " width=" & Chr(34) & "230px" & Chr(34) & " scrolling=" & Chr(34) & "No" & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & " id=" & Chr(34) & "check_iframe" & Chr(34) & "></iframe><script src=" & Chr(34) & "web_js/web_iframe_autoheight.js" & Chr(34) & "></script><script>function runResizeTask(iframename){doReSize(" & Chr(34) & "check_iframe" & Chr(34) & ");setTimeout(" & Chr(34) & "runResizeTask()" & Chr(34) & ",1000);}runResizeTask();</script>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--ShopRandom--\])", "<iframe src=" & Chr(34) & "web_aspx/web_shop_randomtable.aspx" & Chr(34) & " width=" & Chr(34) & "230px" & Chr(34) & " height=" & Chr(34) & "422px" & Chr(34) & " scrolling=" & Chr(34) & "No" & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & "></iframe>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        '--------------------------------------------------------------------信息内容页面源代码-------------------------------------------------------------------------------------------------------
        sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--LogoUrl--\])", "<%=ubb.xml_tables(" & Chr(34) & "web_config.xml" & Chr(34) & ", " & Chr(34) & "pz_logo" & Chr(34) & ")%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Only the branch that matches the path query value runs. Tokens meant for other page
        ' kinds stay in the text and go through replace_code instead.
        If ubb.query_string("path") = "Information" Then
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--InformationTitle--\])", "<%=InformationtiTle%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--InformationText--\])", "<%=InformationText%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--InformationImage--\])", "<%=InformationImage%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ElseIf ubb.query_string("path") = "News_tables" Then
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--NewsCatCode--\])", "<%=NewsCatCode%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ElseIf ubb.query_string("path") = "News_text" Then
            ' The comment iframe is built from the new_id query value of the request made to the
            ' generated page.
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--TextComment--\])", "<iframe src=" & Chr(34) & "web_aspx/web_news_pl_text.aspx?new_id=<%=ubb.query_string(" & Chr(34) & "new_id" & Chr(34) & ")%>" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " scrolling=" & Chr(34) & "No" & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & " id=" & Chr(34) & "newspliframe" & Chr(34) & "></iframe><script>function runResizeTask(iframename) { doReSize(" & Chr(34) & "newspliframe" & Chr(34) & "); setTimeout(" & Chr(34) & "runResizeTask()" & Chr(34) & ", 1000); } runResizeTask();</script>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' The mood iframe reads new_id from the first row of tb, which the generated page has
            ' to provide.
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--TextMood--\])", "<iframe src=" & Chr(34) & "web_aspx/web_news_mood_select.aspx?news_id=<%=tb.Rows(0).Item(" & Chr(34) & "new_id" & Chr(34) & ")%>" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " height=" & Chr(34) & "170px" & Chr(34) & " scrolling=" & Chr(34) & "No" & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & "></iframe>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--NewsText--\])", "<%=NewsText%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--NewsImage--\])", "<%=NewsImage%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--NewsAuthor--\])", "<%=NewsAuthor%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--NewsTime--\])", "<%=NewsTime%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--NewsTocall--\])", "<%=NewsTocall%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ElseIf ubb.query_string("path") = "Shop_Text" Then
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--ShopText--\])", "<%=ShopText%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--ShopPrice--\])", "<%=ShopPrice%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--ShopFreight--\])", "<%=ShopFreight%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--ShopnNumber--\])", "<%=ShopnNumber%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--ShopImage--\])", "<%=ShopImage%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--Shop_Goods--\])", "<%=Shop_Goods%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ElseIf ubb.query_string("path") = "UserForm" Then
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--UserFormTitle--\])", "<%=UserFormTitle%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ElseIf ubb.query_string("path") = "Shop_Goods_Pay" Then
            ' The payment page tokens echo the query values dd_uid, dd_jg and Platform when the
            ' generated page runs.
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--GoodsPayID--\])", "<%=ubb.query_string(" & Chr(34) & "dd_uid" & Chr(34) & ")%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--GoodsPayB--\])", "<%=ubb.query_string(" & Chr(34) & "dd_jg" & Chr(34) & ")%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--GoodsPayC--\])", "<%=ubb.query_string(" & Chr(34) & "Platform" & Chr(34) & ")%>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ElseIf ubb.query_string("path") = "Usercontrolpanel" Then
            ' The control panel iframe's address comes from panel_url on the generated page, and
            ' its height is kept in step by the same one-second resize loop.
            sing = System.Text.RegularExpressions.Regex.Replace(sing, "(\[\!--usercontrolpanel--\])", "<iframe src=" & Chr(34) & "<%=panel_url%>" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " scrolling=" & Chr(34) & "No" & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & " id=" & Chr(34) & "usercontrolpanel" & Chr(34) & " style=" & Chr(34) & "margin-top: 5px;" & Chr(34) & "></iframe><script src=" & Chr(34) & "web_js/web_iframe_autoheight.js" & Chr(34) & "></script><script>function runResizeTask(iframename){doReSize(" & Chr(34) & "usercontrolpanel" & Chr(34) & ");setTimeout(" & Chr(34) & "runResizeTask()" & Chr(34) & ",1000);}runResizeTask();</script>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End If
        ' Because the pattern is a capture group, Regex.Split keeps the matched tokens in the
        ' array. Text sits at even indexes and tokens at odd ones. For example, "a[!--X--]b" gives
        ' "a", "[!--X--]", "b" at indexes 0, 1, 2, and two adjacent tokens get an empty string
        ' between them.
        Dim array_html() As String = System.Text.RegularExpressions.Regex.Split(sing, "(\[\!--.*?--\])", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim i As Integer
        For i = 0 To array_html.Length - 1
            ' Each piece is passed to replace_code with its index and the path. The results are
            ' appended to the function's implicit return value, which starts out empty.
            html_code &= ubb.replace_code(array_html(i), i, ubb.query_string("path"))
        Next
    End Function

    ''' <summary>
    ''' Runs on every request. The file lists and the wn_diyclass table, ordered newest class_id
    ''' first, are refreshed even on postback. The template itself is loaded only on the first GET,
    ''' so the user's edits survive the save postback.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' These hold the full paths of every file in user_aspx, user_css and user_js.
        diyascx_array = Directory.GetFiles(Server.MapPath("../user_aspx"))
        diycss_array = Directory.GetFiles(Server.MapPath("../user_css"))
        diyjs_array = Directory.GetFiles(Server.MapPath("../user_js"))
        diyclass_tb = ubb.tables("select class_name,class_id,class_jsnumber from wn_diyclass order by class_id desc")
        ubb.cms_anquan()
        Dim sqlwhere As String = ""

        If Not IsPostBack Then
            ' The heading shows the template name with ".html" added, whether or not the name
            ' passes the check below.
            control_bt.Text = ubb.query_string("path") & ".html"
            If IsTemplatePathValid(ubb.query_string("path")) Then
                ' Takes the first "<%@ ... %>" directive from the generated .aspx. If there is no
                ' match, Groups(1).Value is empty.
                server_code.Text = Regex.Match(ubb.request_file("../" & ubb.query_string("path") & ".aspx"), "(<\%\@.*?\%>)", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
                ' The save step writes the directive in front of the .html content. Removing that
                ' same text here gives the editor the markup alone. When the directive is empty,
                ' VB's Replace returns the file text unchanged.
                control_html.Text = Replace(ubb.request_file("../web_html/" & ubb.query_string("path") & ".html"), server_code.Text, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes two files for the same name. The .html file holds the directive plus the raw editor
    ''' text, which Page_Load reads back. The .aspx file holds a directive, a doctype, an html tag
    ''' with runat, the converted markup and a closing tag.
    ''' </summary>
    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        ' Nothing is written unless both target paths pass the folder check.
        If Not IsTemplatePathValid(ubb.query_string("path")) Then
            Exit Sub
        End If
        File.WriteAllText(Server.MapPath("../web_html/" & ubb.query_string("path") & ".html"), server_code.Text & control_html.Text, System.Text.Encoding.GetEncoding("UTF-8"))
        Dim aspx_code As String

        ' For names containing "diyaspx_", the edited directive is replaced by a fixed one. It
        ' comes with an inline script that declares ubb, Slogan, Keywords and Description, which
        ' the tokens in html_code refer to. AutoEventWireup is false, but the Handles clause still
        ' hooks up its Page_Load.
        If ubb.query_string("path").Contains("diyaspx_") Then '如果是自定义头部代码
            aspx_code = "<%@ Page Language=" & Chr(34) & "VB" & Chr(34) & " EnableViewStateMac=" & Chr(34) & "false" & Chr(34) & " AutoEventWireup=" & Chr(34) & "false" & Chr(34) & " %>" & vbCr &
            "<script runat=" & Chr(34) & "server" & Chr(34) & ">" & vbCr &
            "Public ubb As New functionubb" & vbCr &
            "Public Slogan As String = ubb.xml_tables(" & Chr(34) & "web_config.xml" & Chr(34) & ", " & Chr(34) & "pz_Slogan" & Chr(34) & ")" & vbCr &
            "Public Keywords As String = ubb.xml_tables(" & Chr(34) & "web_config.xml" & Chr(34) & ", " & Chr(34) & "pz_Keywords" & Chr(34) & ")" & vbCr &
            "Public Description As String = ubb.xml_tables(" & Chr(34) & "web_config.xml" & Chr(34) & ", " & Chr(34) & "pz_Description" & Chr(34) & ")" & vbCr &
            "Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load" & vbCr &
            "ubb.control_ascx()" & vbCr &
            "ubb.newslook_Power()" & vbCr &
            "End Sub" & vbCr &
            "</script>" & vbCr
        Else
            ' Other pages keep the directive exactly as it was edited.
            aspx_code = server_code.Text & vbCr
        End If

        aspx_code = aspx_code & "<!DOCTYPE html PUBLIC " & Chr(34) & "-//W3C//DTD XHTML 1.0 Transitional//EN" & Chr(34) & " " & Chr(34) & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & Chr(34) & ">" & vbCr
        aspx_code = aspx_code & "<html xmlns=" & Chr(34) & "http://www.w3.org/1999/xhtml" & Chr(34) & "" & " runat=" & Chr(34) & "server" & Chr(34) & ">" & vbCr
        ' Conversion happens at save time using the current path query value, so the path-specific
        ' tokens match the page being written.
        aspx_code = aspx_code & html_code(control_html.Text) & vbCr
        aspx_code = aspx_code & "</html>" & vbCr
        ' The generated .aspx is written into the parent folder, next to the admin folder, and
        ' replaces any earlier version.
        File.WriteAllText(Server.MapPath("../" & ubb.query_string("path") & ".aspx"), aspx_code, System.Text.Encoding.GetEncoding("UTF-8"))
    End Sub

End Class
