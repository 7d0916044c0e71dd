' Lists each file in file_document and then file_userimages as a URL in a one-column table, and
' binds that table to data_page when the page loads.
Imports system.data
Imports System.IO
Partial Class parrot_admin_select_img
    Inherits System.Web.UI.Page
    Public tmptb As New datatable
    Public ubb As New functionubb
    Public false_sing As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' The ItemArray assignments below each supply one value, so they rely on this being the
        ' table's only column.
        tmptb.Columns.Add("imagename")
        Dim file As String() = Directory.GetFiles(Server.MapPath("../file_document"))
        Dim img As String() = Directory.GetFiles(Server.MapPath("../file_userimages"))
        Dim myrowi As DataRow
        For i As Integer = 0 To file.Length - 1
            myrowi = tmptb.NewRow
            ' Each URL is ubb.url plus the folder and bare file name, so a.pdf becomes ubb.url &
            ' "file_document/a.pdf".
            myrowi.ItemArray = New Object() {ubb.url & "file_document/" & Path.GetFileName(file(i))}
            tmptb.Rows.Add(myrowi)
        Next
        For i As Integer = 0 To img.Length - 1
            myrowi = tmptb.NewRow
            myrowi.ItemArray = New Object() {ubb.url & "file_userimages/" & Path.GetFileName(img(i))}
            tmptb.Rows.Add(myrowi)
        Next
        data_page.DataSource = tmptb.DefaultView
        data_page.DataBind()
    End Sub

End Class
