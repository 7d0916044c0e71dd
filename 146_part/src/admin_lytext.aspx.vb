' Shows one wn_ly record, picked by the admin_id query value, in read-only page fields and saves
' an edited ly_reply back to it. Page_Load fills the controls only on the first request, so a
' postback keeps the typed reply for message_reply_ok_Click, which selects the row by the same
' Val-then-CLng conversion of admin_id.
Partial Class qiye_admin_admin_lytext
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim table3 As New DataTable
        ' Val reads leading digits, so "12x" selects row 12 and "abc" becomes 0.
        table3 = ubb.tables("select * from wn_ly where ly_id=" & CLng(Val(ubb.query_string("admin_id"))))
        If IsPostBack = False Then
            ly_lei.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_lei")))
            ly_bt.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_bt")))
            ly_name.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_name")))
            ly_mail.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_mail")))
            ly_dh.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_dh")))
            ly_dz.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_dz")))
            ly_qq.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_qq")))
            ly_nr.Text = Server.HtmlEncode(CStr(table3.Rows(0).Item("ly_nr")))
            ly_reply.Text = table3.Rows(0).Item("ly_reply")
            ly_sj.Text = table3.Rows(0).Item("ly_sj")
        End If
        table3.Dispose()
    End Sub

    Protected Sub message_reply_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles message_reply_ok.Click
        ' The reply text is run through ubb.nbb before being placed inside the quoted SQL literal.
        ubb.sql_execute("update wn_ly set ly_reply='" & ubb.nbb(ly_reply.Text) & "' where ly_id=" & CLng(Val(ubb.query_string("admin_id"))))
    End Sub
End Class
