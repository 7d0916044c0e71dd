' Renders one article from the wn_wz row chosen by the wz_id query value, filling public fields
' that the page markup reads. Page_Load returns 404 and hides the page when no row matches. It
' redirects when wz_url is not "False", and writes the raw wz_nr when wz_dmhtml is not "False".
' Otherwise it sets title, text and image, taking empty keywords or description from
' web_config.xml. When wz_page is "True", the text is split at page-break rules and only the
' requested page is kept.
Imports System.Data
Imports System.Text
Partial Class information
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Public ubb As New functionubb
    Public Slogan As String
    Public Keywords As String
    Public Description As String
    Public InformationTitle As String
    Public informationText As String
    Public InformationImage As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim information_id As String = ubb.query_string("wz_id")
        ' Val turns the query value into a number, so "12abc" becomes 12 and an empty value
        ' becomes 0.
        Dim information As DataTable = ubb.tables("select * from wn_wz where wz_id=" & Val(information_id))
        If information.Rows.Count = 0 Then
            Response.StatusCode = 404
            Me.Page.Visible = False
            Exit Sub
        End If
        If information.Rows(0).Item("wz_url") = "False" Then
            Slogan = ubb.xml_tables("web_config.xml", "pz_Slogan")
            Dim table As DataTable = information
            If information.Rows(0).Item("wz_keywords") = "" Then
                Keywords = ubb.xml_tables("web_config.xml", "pz_Keywords")
            Else
                Keywords = information.Rows(0).Item("wz_keywords")
            End If
            If information.Rows(0).Item("wz_description") = "" Then
                Description = ubb.xml_tables("web_config.xml", "pz_Description")
            Else
                Description = information.Rows(0).Item("wz_description")
            End If
            If table.Rows(0).Item("wz_dmhtml") = "False" Then
                InformationTitle = table.Rows(0).Item("wz_bt")
                informationText = table.Rows(0).Item("wz_nr")
                InformationImage = table.Rows(0).Item("wz_image")
                ubb.control_ascx()
                If table.Rows(0).Item("wz_page") = "True" Then
                    ' The capturing group makes Regex.Split keep each matched break tag as its own
                    ' element between the text pieces.
                    Dim InformationPattern As String() = System.Text.RegularExpressions.Regex.Split(informationText, "(<hr.*?page-break-after:always;.*?>)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    Dim InformationArray As ArrayList = New ArrayList
                    Dim i As Integer
                    For i = 0 To InformationPattern.Length - 1
                        ' Only this exact tag text is removed, so a break tag with other
                        ' attributes or spacing stays in the list as a page of its own.
                        If InformationPattern(i) <> "<hr style=""page-break-after:always;"" class=""ke-pagebreak"" />" Then
                            InformationArray.Add(InformationPattern(i))
                        End If
                    Next
                    Dim page_ye As String
                    If ubb.query_string("page_ye") = "" Then
                        page_ye = 1
                    Else
                        page_ye = ubb.query_string("page_ye")
                    End If
                    Dim page_no As Integer
                    ' Any non-numeric or out-of-range value falls back to page 1; with three
                    ' pieces, both "5" and "0" show the first.
                    If Not Integer.TryParse(page_ye, page_no) OrElse page_no < 1 OrElse page_no > InformationArray.Count Then
                        page_no = 1
                    End If
                    ' page_no counts from 1 and the list from 0, so page 2 reads element 1.
                    informationText = InformationArray(page_no - 1)
                    informationText = informationText & ubb.web_page(1, InformationArray.ToArray().Length)
                End If
            Else
                Me.Page.Visible = False
                Response.Write(table.Rows(0).Item("wz_nr"))
            End If
        Else
            Response.Redirect(information.Rows(0).Item("wz_url"))
        End If
    End Sub
End Class
