' Shopping-cart page (购物车, template web_html/Shoptrolley.html): ?cp_id=N puts product N in cookie shop_trolley (`<cp_id>|<qty>,…`, read by WebUserControlM), then the cart control is loaded.
Public Class Shoptrolley
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Public ubb As New functionubb
    Public Slogan As String = ubb.xml_tables("web_config.xml", "pz_Slogan")
    Public Keywords As String = ubb.xml_tables("web_config.xml", "pz_Keywords")
    Public Description As String = ubb.xml_tables("web_config.xml", "pz_Description")
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cp_id As Long
        If Long.TryParse(Request.QueryString("cp_id"), cp_id) Then
            Dim trolley As String = If(Request.Cookies("shop_trolley") Is Nothing, "", Request.Cookies("shop_trolley").Value)
            If Not ("," & trolley).Contains("," & cp_id & "|") Then
                Response.Cookies("shop_trolley").Value = If(trolley = "", "", trolley & ",") & cp_id & "|1"
            End If
            Response.Redirect("shoptrolley.aspx")
        End If
        ubb.control_ascx()
    End Sub
End Class
