Partial Public Class web_ascx_WebUserControlQ
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Public web_right_tb As DataTable

    Private Shared Function sql_id(ByVal value As String) As String
        Dim number As Long
        ' Non-numeric input becomes "0", so only a parsed number reaches the concatenated SQL.
        If Long.TryParse(value, number) Then
            Return number.ToString()
        End If
        Return "0"
    End Function

    Public Function sql_string(ByVal new_lei_id As String) As String
        new_lei_id = sql_id(new_lei_id)
        ' Matches the category itself and every category whose path holds it as a whole segment,
        ' so id 3 matches "/3" and "/3/7" but not "/13".
        Dim tb As DataTable = ubb.tables("select new_lei_id from wn_new_lei where new_lei_id=" & new_lei_id & " or new_lei_pag like '%/" & new_lei_id & "' or new_lei_pag like '%/" & new_lei_id & "/%'")
        ' The list starts with the id itself, so an id that matches no category still gives a filter.
        Dim new_id As String = "or new_flei='" & new_lei_id & "' "
        For i = 0 To tb.Rows.Count - 1
            new_id = new_id & ("or new_flei='" & tb.Rows(i)("new_lei_id") & "' ")
        Next
        ' Remove(0, 2) drops the leading "or", giving for example "(new_flei='3' or new_flei='3'
        ' or new_flei='7' )".
        new_id = "where new_verify='已审' and (" & new_id.Remove(0, 2) & ")"
        sql_string = new_id
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim web_tj As String = "where new_verify='已审'"
        If ubb.query_string("new_id") <> "" Then
            '文章页///////////
            Dim new_tb As DataTable = ubb.tables("select new_flei from wn_new where new_id=" & sql_id(ubb.query_string("new_id")))
            If new_tb.Rows.Count > 0 Then web_tj = sql_string(new_tb.Rows(0).Item("new_flei"))
        ElseIf ubb.query_string("web_dh_sou_lei") <> "news_tables" Then
            Try
                If ubb.tables("select new_lei_fid from wn_new_lei where new_lei_id=" & sql_id(ubb.query_string("new_lei"))).rows(0).item("new_lei_fid") = "0" Then
                    web_tj = sql_string(ubb.query_string("new_lei"))
                Else
                    Dim new_lei_id As String() = ubb.tables("select * from wn_new_lei where new_lei_id=" & sql_id(ubb.query_string("new_lei"))).rows(0).item("new_lei_pag").ToString.Remove(0, 1).Split("/"c)
                    web_tj = sql_string(new_lei_id(1))
                End If
            Catch ex As Exception
            End Try
        End If
        ' When no category is found, web_tj keeps the verified filter alone. new_id breaks ties
        ' between equal pin and time values.
        web_right_tb = ubb.tables("select top 30 new_url,new_id,new_bt,new_catgory,new_bt_color from wn_new " & web_tj & " order by new_top desc,new_shijian desc ,new_id desc")
    End Sub

End Class
