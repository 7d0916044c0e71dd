' On load, runs cms_anquan, then splits the cp_id query value on commas into the public Print_id
' array.
Imports System.Data.OleDb

Partial Class parrot_admin_changpin_Print
    Inherits System.Web.UI.Page

    Public ubb As New functionubb()
    Public Print_id() As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' A value of "3,7" gives two entries.
        Print_id = ubb.query_string("cp_id").Split(","c)
    End Sub

End Class
