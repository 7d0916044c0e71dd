' Reads a form record and a form-text record by query-string ids, and splits each stored
' "|"-delimited value into a public string array.
Imports System
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient


Partial Public Class parrot_admin_form_texts
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As [Object], ByVal e As EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Val then CLng turn a non-numeric id into 0, and rows(0) assumes a matching record
        ' exists.
        form_table = ubb.tables("select * from wn_form where form_id=" & CLng(Val(ubb.query_string("form_id")))).rows(0).item("form_from").ToString.Split("|")
        form_text = ubb.tables("select * from wn_form_text where form_text_id=" & CLng(Val(ubb.query_string("from_text_id")))).rows(0).item("form_text_text").ToString.Split("|")

    End Sub

    ''' <summary>
    ''' Both arrays stay Nothing until Page_Load assigns them.
    ''' </summary>
    Public form_table() As String, form_text() As String
End Class
