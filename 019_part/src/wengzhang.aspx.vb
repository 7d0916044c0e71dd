Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.SessionState
Imports System.data
Imports System.Data.SqlClient

Partial Class qiye_admin_wengzhang
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Loads one wn_wz row, picked by the update_id query-string value, into the edit controls on
    ''' the first request, then writes the edited values back to that same row when update_ok is
    ''' clicked. The ubb helper object supplies the queries, the SQL execution and the text
    ''' conversions for both steps. Text passes through ubb.fnbb on load and through ubb.nbb on
    ''' save.
    ''' </summary>
    Public ubb As New functionubb
    Public wz_update_tb As New DataTable
    Protected Sub qiye_admin_wengzhang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If Not IsPostBack Then
            ' Doubling single quotes keeps the value inside its quoted literal, so update_id a'b
            ' becomes 'a''b'.
            wz_update_tb = ubb.tables("select * from wn_wz where wz_id='" & Replace(ubb.query_string("update_id"), "'", "''") & "'")
            If wz_update_tb.Rows.Count > 0 Then
            If wz_update_tb.Rows(0)("wz_url") <> "False" Then
                update_wz_url.Text = wz_update_tb.Rows(0)("wz_url")
            End If
            update_bt.Text = ubb.fnbb(wz_update_tb.Rows(0)("wz_bt"))
            update_image.Text = ubb.fnbb(wz_update_tb.Rows(0)("wz_image"))
            update_nr.Text = ubb.fnbb(wz_update_tb.Rows(0)("wz_nr"))
            update_index.Text = wz_update_tb.Rows(0)("wz_index")
            update_category.Text = wz_update_tb.Rows(0)("wz_category")
            update_dmhtml.Text = wz_update_tb.Rows(0)("wz_dmhtml")
            update_wz_keywords.Text = ubb.fnbb(wz_update_tb.Rows(0)("wz_keywords"))
            update_wz_description.Text = ubb.fnbb(wz_update_tb.Rows(0)("wz_description"))
            update_orderby.Text = ubb.fnbb(wz_update_tb.Rows(0)("wz_orderby"))
            ' The stored wz_page value is converted implicitly to the checkbox's Boolean.
            wz_page.Checked = wz_update_tb.Rows(0)("wz_page")
            up_jsnumber.Text = wz_update_tb.Rows(0)("wz_jsnumber")
            End If
            wz_update_tb.Dispose()
        End If 
    End Sub

    Protected Sub update_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles update_ok.Click
        ' The content is checked in the raw posted form field; if it or the title is empty, the
        ' message shows and nothing is saved.
        If update_bt.Text = "" Or Request.Form("update_nr") = "" Then
            update_ts.Text = "!标题或内容不能为空，请修正后重试"
        Else
            Dim update_content As String = update_nr.Text
            ' The converted content is copied back into the textbox so the redisplayed page shows
            ' what was stored.
            If loadwebfile.Checked Then
                update_content = ubb.loadwebimg(update_content)
                update_nr.Text = update_content
            End If
            Dim mywz_url As String = "False"
            If update_wz_url.Text <> "" Then
                mywz_url = ubb.nbb(update_wz_url.Text)
            End If
            ' The row is matched by update_id read again from the query string, because
            ' wz_update_tb is refilled only on the first request. The Boolean wz_page concatenates
            ' as "True" or "False".
            ubb.sql_execute("update wn_wz set wz_bt='" & ubb.nbb(update_bt.Text) & "',wz_url='" & mywz_url & "',wz_image='" & ubb.nbb(update_image.Text) & "' ,wz_nr='" & ubb.nbb(update_content) & "',wz_index='" & Replace(update_index.Text, "'", "''") & "',wz_category='" & Replace(update_category.Text, "'", "''") & "',wz_dmhtml='" & Replace(update_dmhtml.Text, "'", "''") & "',wz_keywords='" & ubb.nbb(update_wz_keywords.Text) & "',wz_description='" & ubb.nbb(update_wz_description.Text) & "',wz_orderby='" & Replace(update_orderby.Text, "'", "''") & "',wz_page='" & wz_page.Checked & "' ,wz_jsnumber='" & Replace(up_jsnumber.Text, "'", "''") & "'where wz_id='" & Replace(ubb.query_string("update_id"), "'", "''") & "'")
            update_ts.Text = "!已经把修改后的文章保存到数据库中"
            ' Reloads the frame named leftFrame in the parent window so it shows the saved change.
            Response.Write("<script language=JavaScript>parent.leftFrame.location.reload();</script>")
        End If
    End Sub
End Class
