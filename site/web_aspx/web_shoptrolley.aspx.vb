' Mini cart (web_aspx/web_shoptrolley.aspx, run inside a page by the template tag [!--shoptrolley--]): counts the entries of cookie shop_trolley.
Public Class web_aspx_web_shoptrolley
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public trolley_count As Integer
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Request.Cookies("shop_trolley") IsNot Nothing AndAlso Request.Cookies("shop_trolley").Value <> "" Then trolley_count = Request.Cookies("shop_trolley").Value.Split(",").Length
    End Sub
End Class
