' Navigation user control that, on each load, reads web_css.xml into a DataSet and fetches the
' top-level navigation rows into a DataTable, exposing both as public fields.
Partial Public Class web_ascx_WebUserControl_Navigation
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Public xml_tables As New DataSet
    Public css_nav_text As String
    Public Repeater_a_tb As DataTable
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The path is ubb.url joined to web_xml/web_css.xml and mapped to a physical file, so
        ' ReadXml throws if that file is absent.
        xml_tables.ReadXml(System.Web.HttpContext.Current.Server.MapPath(ubb.url + "web_xml/web_css.xml"))

        ' n_fid=0 keeps only root entries, and n_px ascending sets their order.
        Repeater_a_tb = ubb.tables("select n_url,n_bt,n_id,n_open,n_sm from wn_nav where n_fid=0 order by n_px asc")

    End Sub
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
