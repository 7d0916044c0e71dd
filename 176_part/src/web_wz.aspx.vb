' Builds an inline CSS style string and loads one article's text from the wn_wz table, both driven
' by query-string values, and exposes them in the public fields wz_class_string and wz_text.
' Numeric and colour parameters pass through css_number and css_hex, which give an empty string
' for anything outside their patterns. The row is chosen by jsno when it matches a row, otherwise
' by numeric id.
Imports System.Web
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Public Class web_js_web_wz
    Inherits System.Web.UI.Page
    Public ubb As New functionubb()
    Public wz_class_string As String
    Public wz_text As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        wz_class_string = "overflow: hidden;"
        ' A rejected value leaves the declaration empty, e.g. width=12a gives "width: px;".
        wz_class_string = wz_class_string + "width: " + css_number(ubb.query_string("width")) + "px;"
        wz_class_string = wz_class_string + "height: " + css_number(ubb.query_string("height")) + "px;"
        wz_class_string = wz_class_string + "font-family: 宋体, Arial, Helvetica, sans-serif;"
        wz_class_string = wz_class_string + "font-size: " + css_number(ubb.query_string("size")) + "px;"
        wz_class_string = wz_class_string + "color: #" + css_hex(ubb.query_string("color")) + ";"
        wz_class_string = wz_class_string + "line-height: " + css_number(ubb.query_string("lineheight")) + "px;"
        ' Only the exact string "True" turns bold on; "true" or "1" do not.
        If ubb.query_string("weight") = "True" Then
            wz_class_string = wz_class_string + "font-weight: bold;"
        End If
        Dim web_id As String = ""
        ' AndAlso skips the count query when jsno is empty (query_string then gives Nothing). Quotes
        ' are doubled to stay inside the SQL literal.
        If ubb.query_string("jsno") <> "" AndAlso ubb.scalar("select count(*) from wn_wz where wz_jsnumber='" + ubb.query_string("jsno").Replace("'", "''") + "'") > 0 Then
            web_id = "wz_jsnumber='" + ubb.query_string("jsno").Replace("'", "''") + "'"
        Else
            ' Val reads the leading number, so id=12abc gives wz_id=12 and a non-numeric id gives
            ' wz_id=0.
            web_id = "wz_id=" & CStr(Val(ubb.query_string("id")))
        End If
        If ubb.query_string("html") = "True" Then
            ' Only the first matching row is read; with no match, rows(0) raises an error.
            wz_text = ubb.LoseHtml(ubb.tables("select wz_nr from wn_wz where " + web_id + "").rows(0).item("wz_nr"))
        ElseIf ubb.query_string("img") = "True" Then
            wz_text = ubb.Loseimg(ubb.tables("select wz_nr from wn_wz where " + web_id + "").rows(0).item("wz_nr").ToLower)
        Else
            wz_text = ubb.tables("select wz_nr from wn_wz where " + web_id + "").rows(0).item("wz_nr")
        End If
    End Sub

    Private Function css_number(ByVal value As String) As String
        ' Accepts digits with at most one decimal point followed by a digit: "12", ".5" and "1.5"
        ' pass, while "1." and "-3" fail.
        If value IsNot Nothing AndAlso Regex.IsMatch(value, "^[0-9]*\.?[0-9]+$") Then
            Return value
        End If
        Return ""
    End Function

    Private Function css_hex(ByVal value As String) As String
        ' Any count of hex digits passes, e.g. "ff0000" or "f".
        If value IsNot Nothing AndAlso Regex.IsMatch(value, "^[0-9A-Fa-f]+$") Then
            Return value
        End If
        Return ""
    End Function
End Class
