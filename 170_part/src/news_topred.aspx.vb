Partial Class user_user_news_topred
    Inherits System.Web.UI.Page
    Dim ubb As New functionubb
    Dim sql_commandtext As String
    ''' <summary>
    ''' Loaded once per request when the page object is built, before Page_Load; both handlers read
    ''' Rows(0), so a news_id with no matching row throws there.
    ''' </summary>
    Dim news_tables As DataTable = ubb.tables("select new_bt,new_flei,new_toptime,new_colortime from wn_new where new_id =" & Val(ubb.query_string("news_id")))

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Button1.Attributes.Add("onclick", "if (!confirm('本次操作需要扣除相应红币，你确定执行本次操作吗？')) {return false;}")
        news_topred_bt.Text = news_tables.Rows(0).Item("new_bt")
        ' The per-day prices for pinning and colouring come from the news item's category
        ' (new_flei) and are shown in the text boxes that Button1_Click later reads back as
        ' prices.
        top_much_text.Text = ubb.tables("select top 1 new_lei_topmuch from wn_new_lei where new_lei_id=" & news_tables.Rows(0).Item("new_flei")).rows(0).item("new_lei_topmuch")
        red_much_text.Text = ubb.tables("select top 1 new_lei_colormuch from wn_new_lei where new_lei_id=" & news_tables.Rows(0).Item("new_flei")).rows(0).item("new_lei_colormuch")
    End Sub

    Protected Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim much As Single = 0
        Dim endtime As String
        Dim red_endtime As String
        ' Val rejects empty or non-numeric text and counts below 1; the later CInt rounds
        ' fractional text, so "3.7" is charged and added as 4 days.
        If news_topred_count.Text <> "" AndAlso Val(news_topred_count.Text) >= 1 Then

            If news_topred_red.Checked Then
                ' Price per day is pin price plus colour price when colouring is chosen: with
                ' prices 2 and 3 and a count of 5, much = 5 × (2 + 3) = 25.
                much = CSng(top_much_text.Text) + CSng(red_much_text.Text)
            Else
                much = CSng(top_much_text.Text)
            End If
            much = CSng(CInt(news_topred_count.Text) * much)

            ' The session user's red-coin balance must cover the whole charge; otherwise nothing
            ' is written.
            If ubb.tables("select user_redB from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'").rows(0).item("user_redB") < much Then
                'yu e bu zu 
                Response.Write("<script>alert('操作失败！本次操作需要支付 " & much & " 个红币，您的红币不足！请充值后重试。');history.back();</script>")
            Else
                ' "未购买" marks no earlier purchase, so days are added from now; otherwise they
                ' extend the stored expiry, e.g. an expiry 2 days ahead plus 5 days ends 7 days
                ' ahead.
                If news_tables.Rows(0).Item("new_toptime") <> "未购买" Then
                    Dim temp As Date
                    temp = Date.Parse(news_tables.Rows(0).Item("new_toptime"))
                    temp = temp.AddDays(CInt(news_topred_count.Text))
                    endtime = temp.ToString
                Else
                    Dim temp As Date
                    temp = Date.Now
                    temp = temp.AddDays(CInt(news_topred_count.Text))

                    endtime = temp.ToString
                End If
                If news_topred_red.Checked Then
                    If news_tables.Rows(0).Item("new_colortime") <> "未购买" Then
                        Dim temp As Date
                        temp = Date.Parse(news_tables.Rows(0).Item("new_colortime"))
                        temp = temp.AddDays(CInt(news_topred_count.Text))
                        red_endtime = temp.ToString
                    Else
                        Dim temp As Date
                        temp = Date.Now
                        temp = temp.AddDays(CInt(news_topred_count.Text))

                        red_endtime = temp.ToString
                    End If
                    red_endtime = ",new_bt_color='" & Replace(Replace(news_topred_color.Text, "'", "''"), "▓", "") & "',new_colortime='" & red_endtime & "'"

                End If
                sql_commandtext = "update wn_user set user_redB=user_redB-" & much & " where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
                ' The coin deduction and the news update go to sql_execute as one string joined by
                ' ▓.
                sql_commandtext = sql_commandtext & "▓update wn_new set new_top='True',new_toptime='" & endtime & "'" & red_endtime & ",new_verify='已审' where new_id =" & Val(ubb.query_string("news_id"))
                ubb.sql_execute(sql_commandtext)
                Response.Write("<script>alert('操作成功！您本次操作共支付 " & much & " 个红币。');history.back();</script>")

            End If

        Else
            Response.Write("<script>alert('操作失败！置顶天数必须大于1天，并且为整数！');history.back();</script>")

        End If


    End Sub
End Class
