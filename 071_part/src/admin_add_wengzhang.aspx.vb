Partial Class qiye_admin_admin_add_wengzhang
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub wz_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wz_ok.Click
        ' Both fields are always checked, and if either is empty only the warning is shown and
        ' nothing is inserted.
        If add_bt.Text = "" Or add_nr.Text = "" Then
            add_ts.Text = "!标题或内容不能为空，请修正后重试"
        Else
            Dim wz_nr As String
            wz_nr = add_nr.Text
            If loadwebfile.Checked = True Then
                ' When the checkbox is ticked, the content goes through loadwebimg, and the result
                ' is written back to the textbox so the form shows what is saved.
                wz_nr = ubb.loadwebimg(wz_nr)
                add_nr.Text = wz_nr
            End If
            Dim wz_url As String
            ' The literal text "False" is stored when no link is entered.
            wz_url = "False"
            If add_wz_url.Text <> "" Then
                wz_url = add_wz_url.Text
            End If  '(wz_bt,wz_url,wz_image,wz_nr,wz_index,wz_category,wz_dmhtml,wz_keywords,wz_description,wz_orderby,wz_page,wz_jsnumber)
            ' The Boolean wz_page.Checked is concatenated as the text "True" or "False".
            ubb.sql_execute("insert into wn_wz(wz_bt,wz_url,wz_image,wz_nr,wz_index,wz_category,wz_dmhtml,wz_keywords,wz_description,wz_orderby,wz_page,wz_jsnumber)values('" & ubb.nbb(add_bt.Text) & "','" & ubb.nbb(wz_url) & "','" & ubb.nbb(add_image.Text) & "','" & ubb.nbb(wz_nr) & "','" & Replace(add_index.Text, "'", "''") & "','" & Replace(add_wz_category.Text, "'", "''") & "','" & Replace(add_wz_dmhtml.Text, "'", "''") & "','" & ubb.nbb(add_wz_keywords.Text) & "','" & ubb.nbb(add_wz_description.Text) & "','" & Replace(add_wz_orderby.Text, "'", "''") & "','" & wz_page.Checked & "','" & Replace(add_jsnumber.Text, "'", "''") & "')")
            add_bt.Text = ""
            add_image.Text = ""
            Dim next_orderby As Integer
            ' A numeric sort order is raised for the next article, so 5 becomes 6. Non-numeric
            ' text is left as it is.
            If Integer.TryParse(add_wz_orderby.Text, next_orderby) Then add_wz_orderby.Text = next_orderby + 1
            add_nr.Text = ""
            add_ts.Text = "!你已经成功发表一篇文章"
            ' Reloads the parent frameset's left frame.
            Response.Write("<script language=JavaScript>parent.leftFrame.location.reload();</script>")
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, before the click handler.
        ubb.cms_anquan()  '调用CMS的后台页面的安全检查函数
    End Sub
End Class
