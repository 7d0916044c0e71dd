' Reads one comment row chosen by the pl_id query value and shows its HTML-encoded heading and
' text in two labels; the heading also needs a second query for the product name.
Option Explicit On

Imports System.Data

Partial Public Class parrot_admin_cp_pl_text
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim mydata As New DataTable
        Dim pl_id As Integer
        ' A missing or non-numeric pl_id leaves pl_id at 0, so only an integer reaches the SQL.
        Integer.TryParse(ubb.query_string("pl_id"), pl_id)
        mydata = ubb.tables("select pl_user_name,pl_shijian,pl_uid,pl_nr from wn_cp_pl where pl_id=" & pl_id)
        ' The product name comes from wn_cp, using the comment's pl_uid as cp_id.
        cp_bt.Text = "《 " & Server.HtmlEncode(Convert.ToString(mydata.Rows(0).Item("pl_user_name"))) & " 》在《 " & mydata.Rows(0).Item("pl_shijian") & " 》对《 " & Server.HtmlEncode(Convert.ToString(ubb.tables("select cp_name from wn_cp where cp_id=" & mydata.Rows(0).Item("pl_uid")).rows(0).item("cp_name"))) & " 》的评论"
        cp_nr.Text = Server.HtmlEncode(Convert.ToString(mydata.Rows(0).Item("pl_nr")))
    End Sub
End Class
