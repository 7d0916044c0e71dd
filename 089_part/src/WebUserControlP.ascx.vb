' Loads the top ten approved news rows, ordered by new_paihang descending and then new_id, into
' web_right_tb for a side ranking. With no new_lei query value it ranks all news; otherwise it
' ranks only news in that category and its subcategories.
Imports System.Data
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic
Imports System.Web.Profile
Imports System.Web.HttpApplication

Public Class web_ascx_WebUserControlP
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Public web_right_tb As DataTable

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim i As Integer
        '右侧排行
        If ubb.query_string("new_lei") = "" Then
            web_right_tb = ubb.tables("select top 10 new_paihang,new_url,new_id,new_bt,new_catgory,new_bt_color from wn_new where new_verify='已审' order by new_paihang desc,new_id")
        Else
            Dim new_lei As String = ubb.query_string("new_lei")
            ' Any value that is not all digits becomes "0" (e.g. "12a" → "0"), so only digits are
            ' concatenated into the category query.
            If Not Regex.IsMatch(new_lei, "^[0-9]+$") Then
                new_lei = "0"
            End If
            ' Matches the category itself plus any whose new_lei_pag path ends in "/5" or contains
            ' "/5/" (for id 5), but not "/15".
            Dim new_lei_temp_tb As DataTable = ubb.tables("select new_lei_id from wn_new_lei where new_lei_id=" & new_lei & " or new_lei_pag like '%/" & new_lei & "' or new_lei_pag like '%/" & new_lei & "/%'")
            Dim new_lei_ids As String = ""
            For i = 0 To new_lei_temp_tb.Rows.Count - 1
                new_lei_ids &= "or new_flei='" & new_lei_temp_tb.Rows(i)("new_lei_id") & "' "
            Next
            If new_lei_ids <> "" Then
                ' Drops the leading "or", leaving "new_flei='3' or new_flei='7' ".
                new_lei_ids = new_lei_ids.Remove(0, 2)
            Else
                ' With no matching categories, 1=0 keeps the WHERE clause valid and returns no
                ' rows.
                new_lei_ids = "1=0"
            End If
            web_right_tb = ubb.tables("select top 10 new_paihang,new_url,new_id,new_bt,new_catgory,new_bt_color from wn_new where new_verify='已审' and (" & new_lei_ids & ")" & "  order by new_paihang desc,new_id")

        End If
    End Sub

End Class
