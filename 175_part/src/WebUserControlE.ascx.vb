Imports System.Data
Partial Public Class web_ascx_WebUserControlE
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb()
    ''' <summary>
    ''' Assigned only in Page_Load, so it stays Nothing until the Load event has run.
    ''' </summary>
    Public web_wz_nav_tb As DataTable
    Public xml_tables As New DataSet()

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Fills xml_tables from web_css.xml, whose path is built from ubb.url() and mapped to a
        ' server path.
        xml_tables.ReadXml(HttpContext.Current.Server.MapPath(ubb.url() + "web_xml/web_css.xml"))

        ' Default when no wz_id is given: category '0'.
        Dim wz_category_sql As String = " and wz_category='0'"
        If ubb.query_string("wz_id") <> "" Then
            Dim wz_id As Long
            ' A non-numeric wz_id leaves wz_id at 0.
            Long.TryParse(ubb.query_string("wz_id"), wz_id)
            Dim wz_category_tb As DataTable = ubb.tables("select wz_category from wn_wz where wz_id=" + wz_id.ToString())
            ' With no matching row, the default category '0' stays in effect.
            If wz_category_tb.Rows.Count > 0 Then
                Dim wz_category As String = CStr(wz_category_tb.Rows(0).Item("wz_category"))
                ' Doubling quotes keeps the category inside the SQL literal.
                wz_category_sql = " and wz_category='" + Replace(wz_category, "'", "''") + "'"
            End If
        End If

        ' Keeps only rows with wz_index='True' in the chosen category, sorted by ascending
        ' wz_orderby; for example, a wz_id whose row has category 'a' yields only category 'a'
        ' entries.
        web_wz_nav_tb = ubb.tables("select wz_id,wz_bt,wz_url from wn_wz where wz_index='True' " + wz_category_sql + " order by wz_orderby asc")

    End Sub
End Class
