' Reads one wn_new record chosen by the new_id query value and shows it in two labels: the title
' label gets the category followed by the title, and the content label gets the content, with an
' image tag placed before it when new_tw is true.
Imports System.Data
Imports System.Web.SessionState

Public Class qiye_admin_admin_newtext
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected WithEvents new_bt As System.Web.UI.WebControls.Label
    Protected WithEvents new_nr As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public ubb As New functionubb

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用于初始化页面的用户代码
        ubb.cms_anquan()

        Dim newId As Long
        ' When new_id is missing or not a number, TryParse leaves newId at 0, and the query runs
        ' with 0.
        Long.TryParse(CStr(ubb.query_string("new_id")), newId)

        Dim datr As New DataTable
        datr = ubb.tables("select new_bt,new_catgory,new_nr,new_image,new_tw from wn_new where new_id=" & newId.ToString())
        new_bt.Text = datr.Rows(0)("new_catgory") & datr.Rows(0)("new_bt")
        If datr.Rows(0)("new_tw") = True Then
            ' The stored image name is joined to the relative folder ../file_newsimages/, and
            ' resizeimg is called with 650 and 650 when the image loads.
            new_nr.Text = "<IMG src=../file_newsimages/" & datr.Rows(0)("new_image") & " onload=javascript:resizeimg(this,650,650)>"
            new_nr.Text += datr.Rows(0)("new_nr")
        Else
            new_nr.Text = datr.Rows(0)("new_nr")
        End If
        datr.Dispose()
    End Sub

End Class
