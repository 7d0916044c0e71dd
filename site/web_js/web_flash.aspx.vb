' Slideshow embed script (missing page, the tag 045 builds): class-1 shows the given pics/links, class-2 the newest picture articles of a category (classid, jsno or new_lei; all when none).
Public Class web_js_web_flash
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public pics, links, titles As String
    Public w, h As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim q = Request.QueryString, p As New List(Of String), l As New List(Of String), t As New List(Of String)
        w = Val(q("width")) : h = Val(q("height"))
        If q("class") = "class-2" Then
            Dim lei As Long = Val(q("classid"))
            If lei = 0 AndAlso q("jsno") <> "" Then
                Using cn As SqlClient.SqlConnection = ubb.system_conn(), cmd As New SqlClient.SqlCommand("select new_lei_id from wn_new_lei where new_lei_jsnumber=@no", cn)
                    cmd.Parameters.AddWithValue("@no", q("jsno"))
                    cn.Open()
                    lei = Val(cmd.ExecuteScalar() & "")
                End Using
            End If
            If lei = 0 Then lei = Val(q("new_lei"))
            Dim site = "http://" & Request.Url.Authority & ubb.url()
            For Each r As DataRow In ubb.tables("select top 5 new_id,new_bt,new_image from wn_new where new_verify='已审' and new_tw=1" & If(lei > 0, " and (" & ubb.select_newssql(lei) & ")", "") & " order by new_top desc,new_id desc").Rows
                p.Add(site & "file_newsimages/" & r("new_image"))
                l.Add(site & "news_text.aspx?new_id=" & r("new_id"))
                t.Add(r("new_bt"))
            Next
        Else
            p.AddRange((q("pics") & "").Split("|"c))
            l.AddRange((q("links") & "").Split("|"c))
        End If
        pics = js_array(p.Where(Function(s) s <> ""))
        links = js_array(l)
        titles = js_array(t.Select(Function(s) Server.HtmlEncode(s)))
    End Sub

    Private Function js_array(items As IEnumerable(Of String)) As String
        Return "[" & String.Join(",", items.Select(Function(s) HttpUtility.JavaScriptStringEncode(s, True))) & "]"
    End Function
End Class
