' Loads up to ten rows from wn_new and binds them to Repeater, setting the heading label too. When
' config key pz_index_newtj is "False", the rows are filtered by the new_lei query category and
' its descendants and ordered by new_paihang. Otherwise they are filtered by the configured
' category and ordered newest first, and the heading comes from that category's new_lei_bt.
Imports System.Data.OleDb
Imports System.Data
Imports System.Web

Partial Class web_ascx_WebUserControlC
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Dim news_table As DataTable
    Public xml_tables As New DataSet
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This read sits outside the Try, so its exceptions are not caught here.
        xml_tables.ReadXml(HttpContext.Current.Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        Try
            If ubb.xml_tables("web_config.xml", "pz_index_newtj") = "False" Then
                Dim new_lei_wh As String = ""
                If ubb.query_string("new_lei") <> "" Then
                    ' Integer.Parse reformats "007" to "7"; non-numeric input throws into the
                    ' Catch, so nothing is bound.
                    Dim new_lei As String = Integer.Parse(ubb.query_string("new_lei")).ToString()
                    ' Matches the category itself or any whose new_lei_pag ends in "/7" or
                    ' contains "/7/".
                    Dim new_lei_id_tj As DataTable = ubb.tables("select new_lei_id from wn_new_lei where new_lei_id=" & new_lei & " or new_lei_pag like '%/" & new_lei & "' or new_lei_pag like '%/" & new_lei & "/%'")
                    For cx As Integer = 0 To new_lei_id_tj.Rows.Count - 1
                        new_lei_wh = new_lei_wh & "or new_flei='" & new_lei_id_tj.Rows(cx).Item("new_lei_id") & "' "
                    Next
                    If new_lei_wh.Length > 0 Then
                        ' For ids 3 and 9, "or new_flei='3' or new_flei='9' " loses its leading
                        ' "or", giving " and ( new_flei='3' or new_flei='9' )".
                        new_lei_wh = " and (" & new_lei_wh.Remove(0, 2) & ")"
                    End If
                End If
                news_table = ubb.tables("select top 10 new_paihang,new_url,new_id,new_bt,new_catgory,new_bt_color from wn_new where new_verify='已审' " & new_lei_wh & " order by new_paihang desc,new_id")
                web_news_top_lefttable_bt.Text = "热点推荐"
            Else
                news_table = ubb.tables("select top 10 new_paihang,new_url,new_id,new_bt,new_catgory,new_bt_color from wn_new where (new_flei='" & ubb.xml_tables("web_config.xml", "pz_index_newtj") & "' or new_zlei='" & ubb.xml_tables("web_config.xml", "pz_index_newtj") & "') and new_verify='已审' order by new_id desc")
                web_news_top_lefttable_bt.Text = ubb.tables("select new_lei_bt from wn_new_lei where new_lei_id=" & ubb.xml_tables("web_config.xml", "pz_index_newtj")).rows(0).item("new_lei_bt")
            End If
            For bx As Integer = 0 To news_table.Rows.Count - 1
                Dim news_table_t As DataRow = news_table.Rows(bx)
                ' The column's URL is replaced by a complete opening anchor tag.
                news_table_t("new_url") = "<a href=""" & ubb.a_control_href(news_table_t("new_url"), "news_text.aspx?new_id=" & news_table_t("new_id")) & """ target=""_blank"">"
                ubb.news_bt_color(news_table_t("new_catgory") & news_table_t("new_bt"), news_table_t("new_bt_color"))
            Next
            Repeater.DataSource = news_table
            Repeater.DataBind()
        Catch ex As Exception
        End Try
    End Sub
End Class
