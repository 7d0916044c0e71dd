' Builds a recent-comments list: Page_Load reads an XML dataset, takes the ten newest wn_new_pl
' rows, and replaces each row's pl_user_name with ubb.news_bt_color applied to the title and title
' colour of the wn_new row whose new_id equals that row's pl_uid.
Imports System.Data
Imports System.Data.SqlClient

Public Class web_ascx_WebUserControlD
    Inherits System.Web.UI.UserControl
    Public ubb As functionubb = New functionubb()
    Public pl_tb As DataTable
    Public xml_tables As DataSet = New DataSet()  '实例化一个DataSet，用于存储XML
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Public Function web_news_pl_table(ByVal psid As String, ByVal pl_pl_sid As String) As String

        Dim newsId As Long
        ' A non-numeric id, or any exception such as no matching row at Rows(0), returns an empty
        ' string instead.
        If Not Long.TryParse(psid, newsId) Then Return ""
        Try
        return ubb.tables("select "&pl_pl_sid & " from wn_new where new_id="&psid).rows(0).item(pl_pl_sid)
        Catch ex As Exception
            return ""
        End Try
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        xml_tables.ReadXml(System.Web.HttpContext.Current.Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        
        pl_tb = ubb.tables("select top 10 pl_uid,pl_user_name from wn_new_pl order by pl_id desc")
        dim i as Int32
        ' With no comment rows the upper bound is -1, so the loop is skipped.
        for i=0 To pl_tb.Rows.Count-1
            With pl_tb.Rows(i)
        ' Each row costs two lookups, so up to twenty queries per load.
        .item("pl_user_name")=ubb.news_bt_color(web_news_pl_table(.item("pl_uid"), "new_bt"), web_news_pl_table(.item("pl_uid"), "new_bt_color"))
            End With
        Next
    End Sub

End Class
