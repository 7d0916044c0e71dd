' Builds two embed snippets for a record chosen from a list: the first load fills the list with
' titles and ids from wn_wz, and a button click joins the chosen id and the posted display
' settings into one query string, which it writes into a script tag and a bracketed EXECUTE tag.
Partial Public Class parrot_admin_js_wz
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Binding only on the first load keeps the user's selection across postbacks.
        If Not IsPostBack Then
            wz_js_lei.DataSource = ubb.tables("select wz_bt,wz_id from wn_wz")
            wz_js_lei.DataTextField = "wz_bt"
            wz_js_lei.DataValueField = "wz_id"
            wz_js_lei.DataBind()
        End If
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Every pair but the last (img) ends with &, so no separator trails.
        Dim canshu As String = "?"
        canshu = canshu + "id=" + wz_js_lei.Text + "&"
        canshu = canshu + "jsno=" + Request.Form.Item("wz_jsnumber") + "&"
        canshu = canshu + "width=" + Request.Form.Item("wz_width") + "&"
        canshu = canshu + "height=" + Request.Form.Item("wz_height") + "&"
        ' Strips # so a posted color like #ff0000 becomes ff0000, since an unescaped # would begin
        ' a URL fragment.
        canshu = canshu + "color=" + Request.Form.Item("wz_color").Replace("#", "") + "&"
        canshu = canshu + "size=" + Request.Form.Item("wz_size") + "&"
        canshu = canshu + "lineheight=" + Request.Form.Item("wz_lineheight") + "&"
        canshu = canshu + "weight=" + Request.Form.Item("wz_weight") + "&"
        canshu = canshu + "html=" + Request.Form.Item("wz_html") + "&"
        canshu = canshu + "img=" + Request.Form.Item("wz_img")
        TextBox4.Text = "<script type=text/javascript src=""http://" + Request.Url.Authority + ubb.url() + "web_js/web_wz.aspx" + canshu + """></script>"
        ' Same query string, but with a relative path.
        TextBox5.Text = "[!-EXECUTE-|web_js/web_wz.aspx" + canshu + "|-EXECUTE-!]"
    End Sub
End Class
