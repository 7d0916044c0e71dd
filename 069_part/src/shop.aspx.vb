' Builds embed snippets for a shop listing script. On first load it fills the category dropdown
' from wn_cp_lei and puts an "all" entry at the top. On click it assembles one query string from
' the dropdown, the where box, the random checkbox and posted form fields. That string then goes
' into two text boxes: a script tag and an EXECUTE tag.
Option Explicit On

Imports System.Web
Imports System.Web.UI.WebControls

Partial Class parrot_admin_js_shop
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Dim shop_js_string As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If Not IsPostBack Then
            shop_js_lei.DataSource = ubb.tables("select cp_lei_id,cp_lei_bt from wn_cp_lei")
            shop_js_lei.DataTextField = "cp_lei_bt"
            shop_js_lei.DataValueField = "cp_lei_id"
            shop_js_lei.DataBind()
            ' The entry is inserted after DataBind so binding cannot wipe it; choosing it sends
            ' lei=all.
            shop_js_lei.Items.Insert(0, (New ListItem("所有分类", "all")))
        End If
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox4.Text = ""

        ' Starts the string fresh on each click, since the page object does not keep the field
        ' between requests.
        shop_js_string = "?"
        shop_js_string = shop_js_string + "lei=" + shop_js_lei.Text + "&"
        shop_js_string = shop_js_string + "where=" + shop_where.Text + "&"
        shop_js_string = shop_js_string + "top=" + Request.Form("shop_top") + "&"
        ' Only jsno is URL-encoded; every other value is copied as posted.
        shop_js_string = shop_js_string + "jsno=" + Server.UrlEncode(Request.Form("shop_jsno")) + "&"
        ' The Boolean joins with & as its text, so this gives random=True or random=False.
        shop_js_string = shop_js_string & "random=" & shop_random.Checked & "&"
        shop_js_string = shop_js_string + "width=" + Request.Form("shop_width") + "&"
        shop_js_string = shop_js_string + "height=" + Request.Form("shop_height") + "&"
        shop_js_string = shop_js_string + "imgwidth=" + Request.Form("shop_imgwidth") + "&"
        shop_js_string = shop_js_string + "imgheight=" + Request.Form("shop_imgheight") + "&"
        shop_js_string = shop_js_string + "marginleft=" + Request.Form("shop_img_marginleft") + "&"
        shop_js_string = shop_js_string + "margintop=" + Request.Form("shop_img_margintop") + "&"
        shop_js_string = shop_js_string + "marginright=" + Request.Form("shop_img_marginright") + "&"
        shop_js_string = shop_js_string + "margindown=" + Request.Form("shop_img_margindown") + "&"
        ' Strips "#" so a colour such as #ff0000 travels as ff0000, because "#" would otherwise
        ' begin a URL fragment.
        shop_js_string = shop_js_string + "border=" + Request.Form("shop_img_border").Replace("#", "") + "&"
        shop_js_string = shop_js_string + "color=" + Request.Form("shop_color").Replace("#", "")

        ' Request.Url.Authority gives host and any non-default port, so the tag points at the site
        ' serving this page.
        TextBox4.Text = "<script type=text/javascript src=""http://" + Request.Url.Authority + ubb.url + "web_js/web_shop_table.aspx" + shop_js_string + """></script>"
        TextBox5.Text = "[!-EXECUTE-|web_js/web_shop_table.aspx" + shop_js_string + "|-EXECUTE-!]"
    End Sub
End Class
