' Admin home in the main frame (missing page, pages.md §2): behind the licence check, links to the settings pages.
Public Class parrot_admin_index
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
    End Sub
End Class
