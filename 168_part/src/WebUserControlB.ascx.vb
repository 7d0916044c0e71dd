Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System

Public Class web_ascx_WebUserControlB
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Public news_top_tbs As DataTable
    Public tb_sql As String
    Public news_top_id As String
    Public data_lei As String
    ''' <summary>
    ''' Looks up the title of category id, doubling single quotes so the id stays inside the SQL
    ''' literal; rows(0) assumes a match exists.
    ''' </summary>
    Function news_dr(ByVal id As String) As String
        Return ubb.tables("select new_lei_bt from wn_new_lei where new_lei_id='" & Replace(id, "'", "''") & "'").rows(0).item("new_lei_bt")
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim file As New DataSet()
        file.ReadXml(HttpContext.Current.Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        Dim web_xml As New DataSet
        web_xml.ReadXml(Server.MapPath(ubb.url & "webconfig"))
        ' Takes parrot2 from the first item row of the webconfig XML.
        data_lei = web_xml.Tables("item").Rows(0).Item("parrot2")
        Dim new_flei As String = ""
        ' A non-empty new_lei query value narrows the list to that category; otherwise every
        ' category is included.
        If ubb.query_string("new_lei") <> "" Then
            new_flei = "and new_flei='" & Replace(ubb.query_string("new_lei"), "'", "''") & "'"
        End If
        ' Gets at most ten rows marked 已审, newest id first.
        news_top_tbs = ubb.tables("select top 10 new_shijian,new_url,new_bt,new_catgory,new_bt_color,new_flei,new_id from wn_new where new_verify='已审' " & new_flei & " order by new_id desc")
        For i As Integer = 0 To news_top_tbs.Rows.Count - 1
            ' Rewrites new_flei in place as "title,id", so category 3 titled Sports becomes
            ' "Sports,3"; each row costs one extra query.
            news_top_tbs.Rows(i)("new_flei") = news_dr(news_top_tbs.Rows(i)("new_flei")) & "," & news_top_tbs.Rows(i)("new_flei")
        Next
    End Sub
End Class
