Partial Class parrot_admin_ddadd
    Inherits System.Web.UI.Page

    Public ubb As New functionubb
    Private shop_dd_urlstring As String

    ''' <summary>
    ''' Builds a Shop_Goods.aspx link carrying the posted order fields plus a signature, and puts it
    ''' as anchor markup into TextBox4.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' All five posted fields must be non-empty before any link is built.
        If Request.Form("dd_name") = "" Or Request.Form("dd_spmunber") = "" Or Request.Form("dd_howmoney") = "" Or Request.Form("dd_spsl") = "" Or Request.Form("dd_yf") = "" Then

            Response.Write("<script>alert('有必填项未填！这里所有项都为必填项，请修正后请重试。');history.back();</script>")
            Response.End()

            Exit Sub

        End If

        TextBox4.Text = ""
        ' The query starts with "?" and each pair ends with "&", so the md5 pair appended last
        ' needs no separator.
        shop_dd_urlstring = "?"
        shop_dd_urlstring = shop_dd_urlstring & "name=" & Server.UrlEncode(Request.Form("dd_name")) & "&"
        shop_dd_urlstring = shop_dd_urlstring & "hh=" & Request.Form("dd_spmunber") & "&"
        shop_dd_urlstring = shop_dd_urlstring & "jg=" & Request.Form("dd_howmoney") & "&"
        shop_dd_urlstring = shop_dd_urlstring & "sl=" & Request.Form("dd_spsl") & "&"
        shop_dd_urlstring = shop_dd_urlstring & "yf=" & Request.Form("dd_yf") & "&"
        shop_dd_urlstring = shop_dd_urlstring & "fs=" & dd_zffs.Text & "&"
        ' Fourteen digits, year down to second.
        shop_dd_urlstring = shop_dd_urlstring & "time=" & Now.ToString("yyyyMMddHHmmss") & "&"

        ' The hashed text is the whole query so far, leading "?" and trailing "&" included,
        ' followed by the URL-encoded fixed string.
        shop_dd_urlstring = shop_dd_urlstring & "md5=" & ubb.md5(shop_dd_urlstring & Server.UrlEncode("ORDER_LINK_SIGNING_SECRET"))


        ' Only the opening anchor tag is written; host comes from the current request, path prefix
        ' from ubb.url().
        TextBox4.Text = "<a href=""http://" & Request.Url.Authority & ubb.url() & "Shop_Goods.aspx" & shop_dd_urlstring & """ target=""_blank"">"

    End Sub
End Class
