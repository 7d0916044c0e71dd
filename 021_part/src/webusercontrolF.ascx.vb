' On load, the control reads a CSS settings XML file into xml_tables and fills left_news_tb from
' wn_new_lei. When the new_lei query value is present it takes the sub-page categories under that
' parent id, otherwise the home-page ones, and conrtonf_windtcss shifts values by 70 in the
' sub-page case.
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.Mail
Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class web_ascx_WebUserControlF
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Public gg_ints As Integer = 0
    Public left_news_tb As DataTable
    Public left_news_tbs As DataTable
    Public xml_tables As New DataSet()
    Public Function conrtonf_windtcss(ByVal a As String) As String
        If ubb.query_string("new_lei") <> "" Then
            ' A value such as "130" returns "200"; a non-numeric a makes CDbl throw.
            Return CDbl(a) + 70
        Else
            Return a
        End If
    End Function
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        xml_tables.ReadXml(HttpContext.Current.Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        If ubb.query_string("new_lei") <> "" Then
            Dim new_lei_fid As Long = 0
            ' A non-numeric new_lei leaves new_lei_fid at 0, so only the parsed number reaches the
            ' SQL.
            Long.TryParse(ubb.query_string("new_lei"), new_lei_fid)
            left_news_tb = ubb.tables("select new_lei_id,new_lei_bt,new_lei_photo from wn_new_lei where new_lei_fid=" & new_lei_fid & " and new_lei_wz='子页小栏目' order by new_lei_px asc,new_lei_id asc")
        Else
            ' Ties in new_lei_px fall back to new_lei_id, so the order stays fixed.
            left_news_tb = ubb.tables("select new_lei_id,new_lei_bt,new_lei_photo from wn_new_lei where new_lei_wz='首页小栏目' order by new_lei_px asc,new_lei_id asc")
        End If
    End Sub

End Class
