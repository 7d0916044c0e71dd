' Builds a copyable script tag that embeds web_flash.aspx with settings from the form, and shows
' it in TextBox4. Page_Load calls ubb.cms_anquan on every request. On first load only, it fills
' the news category list. Button1 then reads that list's value along with the size and type
' fields.
Imports System.Web.UI
Imports system
Imports System.Web.UI.WebControls
Imports system.Data.SqlClient
Public Class parrot_admin_js_flash
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox4.Text = ""
        Dim fsb, links, pics As String
        Dim i As Integer
        fsb = "?width=" & Request.Form("flash_width") & "&height=" & Request.Form("flash_height") & "&class=" & flash_class.Text & "&classid=" & flash_news_lei.Text & "&"
        If flash_class.Text = "class-1" Then
            '当前类型是图片切换
            pics = "|"
            links = "|"
            ' Only slots 1 to 9 are read. A link is kept only when its image is non-empty, so pics
            ' and links stay paired by position.
            For i = 1 To 9
                If Request.Form("flash_img" & i) <> "" Then
                    pics = pics & "|" & Request.Form("flash_img" & i)
                    links = links & "|" & Request.Form("flash_url" & i)
                End If
            Next
            ' Each kept entry prepends "|" to a seed of "|", so only the doubled start is cut off:
            ' img1 "a.jpg" and img3 "c.jpg" give "||a.jpg|c.jpg", then "a.jpg|c.jpg".
            fsb = fsb & "pics=" & If(pics.Length > 1, pics.Substring(2), pics) & "&links=" & If(links.Length > 1, links.Substring(2), links)
        ElseIf flash_class.Text = "class-2" Then
            '当前类型是新闻推荐
            fsb = fsb & "jsno=" & Request.Form("jsno") & "&"
            ' The server tag is written into the snippet as literal text, not evaluated here.
            fsb = fsb & "new_lei=<%=ubb.query_string(""new_lei"")%>"
        End If
        ' Request.Url.Authority puts the current host, and any port, into the snippet's URL.
        TextBox4.Text = "<script type=text/javascript src=""http://" & Request.Url.Authority & ubb.url & "web_js/web_flash.aspx" & fsb & "&style="">" & "<" & "/script>"
    End Sub

    Protected Sub flash_class_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles flash_class.SelectedIndexChanged

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Binding only on first load keeps the user's category choice across the button postback.
        If Not IsPostBack Then
            flash_news_lei.DataSource = ubb.tables("select new_lei_bt,new_lei_id from wn_new_lei")
            flash_news_lei.DataTextField = "new_lei_bt"
            flash_news_lei.DataValueField = "new_lei_id"
            flash_news_lei.DataBind()
            ' "智能显示" is inserted after DataBind, so the bind does not clear it; its value "0" goes
            ' into classid.
            flash_news_lei.Items.Insert(0, New ListItem("智能显示", "0"))
        End If
    End Sub

End Class
