Partial Class qiye_admin_admin_ddtext
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Helper object whose methods this page calls for login checks, queries, query-string reads,
    ''' statement execution and config lookups.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Holds the single order row, reloaded on every request including postbacks. The change
    ''' handlers therefore read its values (quantity expression, total, freight, buyer id) as they
    ''' stood when this request began, not as just edited.
    ''' </summary>
    Public tb As New DataTable
    ''' <summary>
    ''' Filled from dd_hh split on commas, so "3,7" gives {"3","7"}; an empty dd_hh gives one empty
    ''' element.
    ''' </summary>
    Public shop_trolley() As String
    ''' <summary>
    ''' Built fresh inside each handler; several statements are joined with the ▓ character into one
    ''' string for ubb.sql_execute.
    ''' </summary>
    Dim sql_commandtext As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        ' Val turns a missing or non-numeric admin_id into 0. Every later Rows(0) access expects
        ' this query to return a row.
        tb = ubb.tables("select * from wn_cp_dd where dd_id=" & Val(ubb.query_string("admin_id")))

        shop_trolley = tb.Rows(0).Item("dd_hh").Split(",")
        ' Only for these two payment methods does status 5 lock the status dropdown, so a settled
        ' order cannot be set again. For other methods the control keeps its markup setting.
        If tb.Rows(0).Item("dd_fkfs") = "货到付" Or tb.Rows(0).Item("dd_fkfs") = "红币支付" Then
            If tb.Rows(0).Item("dd_zhifu") = 5 Then
                dd_admin_zhifu.Enabled = False
            Else
                dd_admin_zhifu.Enabled = True
            End If
        End If

        ' Fields are filled only on the first load. This way posted-back text stays intact and the
        ' TextChanged handlers can see what the admin edited.
        If IsPostBack = False Then
            dd_name.Text = tb.Rows(0).Item("dd_name")
            ' Several values are shown in paired controls (dd_sl/dd_sl2, dd_jg/dd_jg2 and so on),
            ' and each pair gets the same column.
            dd_sl2.Text = tb.Rows(0).Item("dd_sl")
            dd_sl.Text = tb.Rows(0).Item("dd_sl")
            dd_dh.Text = tb.Rows(0).Item("dd_dh")
            dd_email.Text = tb.Rows(0).Item("dd_email")
            dd_dz.Text = tb.Rows(0).Item("dd_dz")
            dd_yp.Text = tb.Rows(0).Item("dd_yp")
            dd_xm.Text = tb.Rows(0).Item("dd_xm")
            dd_nr.Text = tb.Rows(0).Item("dd_nr")
            dd_sj2.Text = tb.Rows(0).Item("dd_sj")
            dd_sj.Text = tb.Rows(0).Item("dd_sj")
            dd_hh.Text = tb.Rows(0).Item("dd_hh")
            dd_qq.Text = tb.Rows(0).Item("dd_qq")

            dd_jg2.Text = tb.Rows(0).Item("dd_cp_jg")
            dd_jg.Text = tb.Rows(0).Item("dd_cp_jg")
            dd_yf2.Text = tb.Rows(0).Item("dd_cp_yf")
            dd_yf.Text = tb.Rows(0).Item("dd_cp_yf")
            dd_hj2.Text = tb.Rows(0).Item("dd_cp_hj")
            dd_hj.Text = tb.Rows(0).Item("dd_cp_hj")

            dd_sgname.Text = tb.Rows(0).Item("dd_sgname")
            dd_fkfs.Text = tb.Rows(0).Item("dd_fkfs")
            dd_admin_zhifu.Text = tb.Rows(0).Item("dd_zhifu")
            tb.Dispose()
            ' Quantity, price and freight become editable only when dd_zhifu is "0".
            If tb.Rows(0).Item("dd_zhifu") = "0" Then
                dd_sl.Enabled = True
                dd_jg.Enabled = True
                dd_yf.Enabled = True
                dd_jg2.Enabled = True
                dd_yf2.Enabled = True
            End If

            ' Any dd_goods value other than the text "False" is shown after the notice.
            If tb.Rows(0).Item("dd_goods") <> "False" Then
                goods_ts.Text = "  此订单已经是用物品:" & tb.Rows(0).Item("dd_goods")
            End If


            ' If the product row or its image column is missing, the exception is caught and the
            ' placeholder image is used.
            Try
                Dim ds As New DataTable
                ds = ubb.tables("select cp_image from wn_cp where cp_id=" & tb.Rows(0).Item("dd_cp_id"))
                dd_cp_image.ImageUrl = "../file_shopimages/sl/" & ds.Rows(0).Item("cp_image")
                ds.Dispose()
            Catch ex As Exception
                dd_cp_image.ImageUrl = "../file_shopimages/noimage.jpg"
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Saves the edited price, then redirects to the same order. The redirect makes Page_Load run
    ''' again and show the stored values.
    ''' </summary>
    Protected Sub dd_jg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_jg.TextChanged
        If dd_jg.Text = "" Then
            Response.Write("<script>alert('价格不能为空,可以为0');history.back();</script>")
            Response.End()
        Else
            sql_commandtext = "update wn_cp_dd set dd_cp_jg='" & Replace(dd_jg.Text, "'", "''") & "' where dd_id=" & Val(ubb.query_string("admin_id"))
            ' The total is set to round(x,2), where x is the dd_goods_quantity text taken from the
            ' row loaded at the start of this request and spliced into the SQL as-is.
            sql_commandtext += "▓update wn_cp_dd set dd_cp_hj=round(" & tb.Rows(0).Item("dd_goods_quantity") & ",2) where dd_id=" & Val(ubb.query_string("admin_id"))
            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_ddtext.aspx?admin_id=" & ubb.query_string("admin_id"))
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the price handler, for freight; an empty value is refused but 0 is allowed.
    ''' </summary>
    Protected Sub dd_yf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_yf.TextChanged
        If dd_yf.Text = "" Then
            Response.Write("<script>alert('运费不能为空,可以为0');history.back();</script>")
            Response.End()
        Else
            sql_commandtext = "update wn_cp_dd set dd_cp_yf='" & Replace(dd_yf.Text, "'", "''") & "' where dd_id=" & Val(ubb.query_string("admin_id"))
            sql_commandtext += "▓update wn_cp_dd set dd_cp_hj=round(" & tb.Rows(0).Item("dd_goods_quantity") & ",2) where dd_id=" & Val(ubb.query_string("admin_id"))

            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_ddtext.aspx?admin_id=" & ubb.query_string("admin_id"))
        End If
    End Sub


    Protected Sub dd_sl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_sl.TextChanged
        ' Only an empty box or the literal text "0" is refused here.
        If dd_sl.Text = "" Or dd_sl.Text = "0" Then
            Response.Write("<script>alert('数量至少为1');history.back();</script>")
            Response.End()
        Else
            sql_commandtext = "update wn_cp_dd set dd_sl='" & Replace(dd_sl.Text, "'", "''") & "' where dd_id=" & Val(ubb.query_string("admin_id"))
            sql_commandtext += "▓update wn_cp_dd set dd_cp_hj=round(" & tb.Rows(0).Item("dd_goods_quantity") & ",2) where dd_id=" & Val(ubb.query_string("admin_id"))

            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_ddtext.aspx?admin_id=" & ubb.query_string("admin_id"))
        End If
    End Sub


    ''' <summary>
    ''' Second price box; writes the same column as dd_jg.
    ''' </summary>
    Protected Sub dd_jg2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_jg2.TextChanged
        If dd_jg2.Text = "" Then
            Response.Write("<script>alert('价格不能为空,可以为0');history.back();</script>")
            Response.End()
        Else
            sql_commandtext = "update wn_cp_dd set dd_cp_jg='" & Replace(dd_jg2.Text, "'", "''") & "' where dd_id=" & Val(ubb.query_string("admin_id"))
            sql_commandtext += "▓update wn_cp_dd set dd_cp_hj=round(" & tb.Rows(0).Item("dd_goods_quantity") & ",2) where dd_id=" & Val(ubb.query_string("admin_id"))
            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_ddtext.aspx?admin_id=" & ubb.query_string("admin_id"))
        End If
    End Sub

    ''' <summary>
    ''' Second freight box; writes the same column as dd_yf.
    ''' </summary>
    Protected Sub dd_yf2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_yf2.TextChanged
        If dd_yf2.Text = "" Then
            Response.Write("<script>alert('运费不能为空,可以为0');history.back();</script>")
            Response.End()
        Else
            sql_commandtext = "update wn_cp_dd set dd_cp_yf='" & Replace(dd_yf2.Text, "'", "''") & "' where dd_id=" & Val(ubb.query_string("admin_id"))
            sql_commandtext += "▓update wn_cp_dd set dd_cp_hj=round(" & tb.Rows(0).Item("dd_goods_quantity") & ",2) where dd_id=" & Val(ubb.query_string("admin_id"))

            ubb.sql_execute(sql_commandtext)
            Response.Redirect("admin_ddtext.aspx?admin_id=" & ubb.query_string("admin_id"))
        End If
    End Sub

    ''' <summary>
    ''' Changes the payment status and, when it becomes 5, credits the buyer with points in the same
    ''' batch.
    ''' </summary>
    Protected Sub dd_admin_zhifu_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_admin_zhifu.SelectedIndexChanged
        sql_commandtext = ""
        ' Points = (total − freight) × pz_shop_jf, assigned to an Integer. For example, total 120,
        ' freight 20 and rate 2 give 200. The points go to the user whose uid equals dd_xm.
        If dd_admin_zhifu.Text = "5" Then
            Dim jf As Integer
            jf = (tb.Rows(0).Item("dd_cp_hj") - tb.Rows(0).Item("dd_cp_yf")) * ubb.xml_tables("web_config.xml", "pz_shop_jf")
            sql_commandtext += "▓update wn_user set user_jifen=user_jifen+" & jf & " where user_uid='" & Replace(tb.Rows(0).Item("dd_xm").ToString(), "'", "''") & "'"
        End If
        sql_commandtext += "▓update wn_cp_dd set dd_zhifu=" & dd_admin_zhifu.Text & " where dd_id=" & Val(ubb.query_string("admin_id"))
        ' Every statement starts with ▓, so removing the first character leaves "update
        ' wn_user…▓update wn_cp_dd…", or just the status update.
        ubb.sql_execute(sql_commandtext.Remove(0, 1))
        Response.Redirect("admin_ddtext.aspx?admin_id=" & ubb.query_string("admin_id"))
    End Sub


    Protected Sub dd_nr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_nr.TextChanged

        ' The note text goes through ubb.nbb before being stored, and the page then reloads.
        ubb.sql_execute("update wn_cp_dd set dd_nr='" & ubb.nbb(dd_nr.Text) & "' where dd_id=" & Val(ubb.query_string("admin_id")))
        Response.Redirect("admin_ddtext.aspx?admin_id=" & ubb.query_string("admin_id"))
    End Sub
End Class
