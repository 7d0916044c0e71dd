' On load, the control reads an XML file into xml_tables and fills shop_nav_tb and shop_pp_nav_tb
' with top-level rows (fid=0) from wn_cp_lei and wn_cp_pp_lei, sorted by their px columns.
Imports System.Data
Imports System.Web
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class web_ascx_WebUserControlU
    Inherits System.Web.UI.UserControl
     Public ubb As New functionubb
     Public shop_nav_tb As DataTable
     Public shop_nav_tbs As DataTable
     Public shop_pp_nav_tb As DataTable
     Public shop_pp_nav_tbs As DataTable
     Public xml_tables As New DataSet
    Protected Shadows ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As _
            HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
  
          xml_tables.ReadXml(System.Web.HttpContext.Current.Server.MapPath(ubb.url & "web_xml/web_css.xml"))   
'如果是二级页面，导航将显示此二级分类下面的产品分类
Dim cp_lei_category As String
        ' With cp_lei in the query string, that row's category is fetched and becomes an extra
        ' filter. CLng throws on a non-numeric id, rows(0) throws when no row matches, and
        ' doubling quotes keeps the value inside its SQL literal.
        If ubb.query_string("cp_lei") <> "" Then
            cp_lei_category = "and cp_lei_category='" & Convert.ToString(ubb.tables("select cp_lei_category from wn_cp_lei where cp_lei_id=" & CLng(ubb.query_string("cp_lei"))).rows(0).item("cp_lei_category")).Replace("'", "''") & "'"
        End If
        ' Without cp_lei, cp_lei_category stays Nothing, so no filter is added and all visible
        ' top-level categories load.
        shop_nav_tb = ubb.tables("select cp_lei_id,cp_lei_photo,cp_lei_bt from wn_cp_lei where cp_lei_fid=0 and cp_lei_verify='显示' " & cp_lei_category & " order by cp_lei_px asc")
        shop_pp_nav_tb = ubb.tables("select cp_pp_lei_id,cp_pp_lei_photo,cp_pp_lei_bt from wn_cp_pp_lei where cp_pp_lei_fid=0 order by cp_pp_lei_px asc")
    
     End Sub

End Class
