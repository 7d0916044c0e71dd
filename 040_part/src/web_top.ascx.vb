' On each load, the control fills a DataSet from an XML file and stores the rows of one category
' group from wn_new_lei in news_tb, for use by its public fields.
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.Caching
Imports System.Web.Security
Imports System.Web.UI

Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class web_ascx_WebUserControlI
    Inherits System.Web.UI.UserControl
    Public tb_sql As String '表名,包括数据列名,排序用到
    Public news_tb,news_tbs As DataTable    '定义数据表
    Public gg_int As integer=0  '分页用来与CS_PageIndex比较
    Public gg_ints As integer=0    '禁止按钮使用
    ''' <summary>
    ''' Created with each control instance, so every request's load reads the XML into an empty
    ''' DataSet.
    ''' </summary>
    Public xml_tables As New DataSet() 
    Public news_class As String '定义新闻级别
    Public ubb As New functionubb
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' The cast throws if the context's profile is not a DefaultProfile.
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' MapPath turns the combined virtual path into a physical file path, and ReadXml throws if
        ' that file is missing.
        xml_tables.ReadXml(HttpContext.Current.Server.MapPath(ubb.url() & "web_xml/web_css.xml"))
        ' Rows sort by new_lei_px first; new_lei_id only breaks ties between equal px values.
        tb_sql="select new_lei_bt,new_lei_id,new_lei_photo from wn_new_lei where new_lei_wz='首页大栏目' order by new_lei_px asc,new_lei_id asc"
        news_tb=ubb.tables(tb_sql)  '获取栏目
 
    End Sub

End Class
