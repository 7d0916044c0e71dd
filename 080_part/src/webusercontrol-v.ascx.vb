' Builds one page of a product listing from the query string. On load it picks a WHERE fragment
' from the search or category parameters and an ORDER BY from "order". It then fetches 27 rows of
' wn_cp through ubb.sql_page and rewrites each row's cp_jg with ubb.user_shop_jg. Finally it
' counts every matching row to fill the paging label.
Imports System.Web.UI.WebControls

Public Class web_ascx_WebUserControlV
    Inherits System.Web.UI.UserControl

    Protected WithEvents web_page As Label
    Public ubb As New functionubb
    Public shop_tables As New DataTable
    ''' <summary>
    ''' Field initializer, so web_config.xml is read each time the control is constructed, before
    ''' Page_Load runs.
    ''' </summary>
    Public payPlatform_sing As String = ubb.xml_tables("web_config.xml", "pz_payPlatform")

    ''' <summary>
    ''' Doubles single quotes so a value stays inside its quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function sql_str(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sql_where As String = ""
        ' A keyword search takes precedence over the category filters. Each fragment starts with
        ' "and" because it is appended after "cp_id>0" in the count query, and every branch keeps
        ' the cp_verify condition.
        If ubb.query_string("web_dh_sou_lei") = "shop_tables" Then
            sql_where = "and (cp_name like '%" & sql_str(ubb.query_string("sou")) & "%' or cp_hh like '%" & sql_str(ubb.query_string("sou")) & "%') and cp_verify='上架'"
        ElseIf ubb.query_string("cp_lei") <> "" And ubb.query_string("cp_pp_lei") <> "" Then
            sql_where = "and (cp_flei='" & sql_str(ubb.query_string("cp_lei")) & "' or cp_zlei='" & sql_str(ubb.query_string("cp_lei")) & "') and(cp_pp_flei='" & sql_str(ubb.query_string("cp_pp_lei")) & "' or cp_pp_zlei='" & sql_str(ubb.query_string("cp_pp_lei")) & "') and cp_verify='上架'"
        ElseIf ubb.query_string("cp_lei") <> "" Then
            sql_where = "and (cp_flei='" & sql_str(ubb.query_string("cp_lei")) & "' or cp_zlei='" & sql_str(ubb.query_string("cp_lei")) & "') and cp_verify='上架'"
        ElseIf ubb.query_string("cp_pp_lei") <> "" Then
            sql_where = "and (cp_pp_flei='" & sql_str(ubb.query_string("cp_pp_lei")) & "' or cp_pp_zlei='" & sql_str(ubb.query_string("cp_pp_lei")) & "') and cp_verify='上架'"
        Else
            sql_where = "and cp_verify='上架'"
        End If
        Dim sql_order As String = ""
        ' An unrecognized order value leaves sql_order empty.
        If ubb.query_string("order") = "" Then
            sql_order = "order by cp_zt_px desc,cp_id desc"
        ElseIf ubb.query_string("order") = "jg_desc" Then
            sql_order = "order by cp_jg desc,cp_id desc"
        ElseIf ubb.query_string("order") = "jg_asc" Then
            sql_order = "order by cp_tjjg desc,cp_jg asc,cp_id desc"
        ElseIf ubb.query_string("order") = "tjjg_desc" Then
            sql_order = "order by cp_tjjg desc,cp_id desc"
        ElseIf ubb.query_string("order") = "cp_zt" Then
            sql_order = "order by cp_zt desc,cp_zt_px desc,cp_id desc"
        ElseIf ubb.query_string("order") = "cp_newzt" Then
            sql_order = "order by cp_newzt desc,cp_zt_px desc,cp_id desc"
        ElseIf ubb.query_string("order") = "cp_goodzt" Then
            sql_order = "order by cp_goodzt desc,cp_zt_px desc,cp_id desc"
        ElseIf ubb.query_string("order") = "cp_hotzt" Then
            sql_order = "order by cp_hotzt desc,cp_zt_px desc,cp_id desc"
        End If

        Dim sqlzd As String = "cp_id,cp_image,cp_name,cp_vipdz,cp_tj,cp_tjjg,cp_jg,cp_bz,cp_shop_url,cp_zt_px,cp_zt,cp_newzt,cp_goodzt,cp_hotzt"
        '27为每页显示的信息条数----------------------------start
        shop_tables = ubb.tables(ubb.sql_page(CStr(27), sqlzd, "wn_cp", "cp_id", ubb.query_string("page_ye"), sql_where, sql_order, CStr(1)))
        For cpjg As Int32 = 0 To shop_tables.Rows.Count - 1
            Dim row As DataRow = shop_tables.Rows(cpjg)
            ' Replaces the price only in the in-memory table, passing the row's cp_tj and cp_vipdz
            ' alongside it.
            row("cp_jg") = ubb.user_shop_jg(row("cp_jg"), CStr(row("cp_tj")), CStr(row("cp_vipdz")))
        Next
        ' Reuses sql_where so the total matches the listed rows.
        Dim shu As Int32 = ubb.scalar("select count(*) from wn_cp where cp_id>0" & sql_where)
        ' Ceiling division: 55 rows gives (55+26)\27 = 3 pages, and 0 rows gives 0 pages.
        web_page.Text = ubb.web_page(shu, (shu + 27 - 1) \ 27)
        '27与上面的一样--------------------------------------end
    End Sub

End Class
