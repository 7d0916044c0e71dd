' Shopping-cart page (购物车, template web_html/Shoptrolley.html): ?cp_id=N puts product N in cookie shop_trolley (`<cp_id>|<qty>,…`, read by WebUserControlM), then the page loads its controls as Shop_Goods does.
Public Class Shoptrolley
    Inherits Shop_Goods
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim cp_id As Long
        If Long.TryParse(Request.QueryString("cp_id"), cp_id) Then
            Dim trolley As String = If(Request.Cookies("shop_trolley") Is Nothing, "", Request.Cookies("shop_trolley").Value)
            If Not ("," & trolley).Contains("," & cp_id & "|") Then
                Response.Cookies("shop_trolley").Value = If(trolley = "", "", trolley & ",") & cp_id & "|1"
            End If
            Response.Redirect("shoptrolley.aspx")
        End If
        MyBase.OnLoad(e)
    End Sub
End Class
