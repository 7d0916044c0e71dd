' Lists product orders for administrators one page at a time. The list can be filtered by status
' code or by a partial match on dd_uid. Orders are deleted singly through the query string or in
' bulk through posted checkboxes. Page_Load handles a pending single delete before loading the
' page, so the grid and pager already reflect the removal. Each row's numeric status is replaced
' with display markup from tb_fkfs before binding.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Security
Imports System.Web
Imports System.Web.SessionState
Public Class qiye_admin_add_cp_dd
    Inherits System.Web.UI.Page
    Public ubb As New functionubb()
    Dim dd_tb As New DataTable
    ''' <summary>
    ''' Maps an order status code to the markup shown in the grid. For codes 1 to 3 the output also
    ''' depends on whether the payment method is 支付宝, adding a close-trade link or a shipping popup
    ''' keyed by Platform_uid. A code outside 0 to 11, or code 1 or 2 with another payment method,
    ''' leaves the result unassigned, so Nothing is returned.
    ''' </summary>
    Function tb_fkfs(ByVal fkfs As Integer, ByVal Platform_uid As String, ByVal dd_fkfs As String) As String
        Select Case fkfs
            Case "0"
                tb_fkfs = Server.HtmlDecode("<font color=#999999>待对方创建交易</font>")
            Case "1"
                If dd_fkfs = "支付宝" Then
                    tb_fkfs = Server.HtmlDecode("<font color=#000000>交易已创建 待付款</font> | <a href=""https://lab.alipay.com/consume/queryTradeDetail.htm?actionName=CLOSE_TRADE&tradeNo=" & Platform_uid & "&window=new"" target=""_blank""><font color=#0000ff>关闭交易</font></a>")
                End If
            Case "2"
                If dd_fkfs = "支付宝" Then
                    tb_fkfs = Server.HtmlDecode("<font color=#000000>地址已填写 待付款</font> | <a href=""https://lab.alipay.com/consume/queryTradeDetail.htm?actionName=CLOSE_TRADE&tradeNo=" & Platform_uid & "&window=new"" target=""_blank""><font color=#0000ff>关闭交易</font></a>")
                End If
            Case "3"
                If dd_fkfs = "支付宝" Then
                    tb_fkfs = "<a href=""javascript:ShowHtmlString(400,190,'admin_dd_ fahuo_zhifubao.aspx?queren_id=" & Platform_uid & "','确认发货信息 , 支付宝订单号 : " & Platform_uid & "');""><font color=#ff0000>已付款 去发货</font></a>"
                Else
                    tb_fkfs = "<font color=#ff0000>已付款 去发货</font>"
                End If
            Case "4"
                tb_fkfs = "<font color=#0000ff>已发货 待确认收货</font>"
            Case "5"
                tb_fkfs = "<font color=#999999>交易成功</font>"
            Case "6"
                tb_fkfs = "<font color=#999999>交易关闭</font>"
            Case "7"
                tb_fkfs = "<font color=#0000ff>价格已修改 待付款</font>"
            Case "8"
                tb_fkfs = "<font color=#ff0000>已提交退款申请</font>"
            Case "9"
                tb_fkfs = "<font color=#0000ff>已成功退款</font>"
            Case "10"
                tb_fkfs = "<font color=#ff0000>成功退款交易关闭</font>"
            Case "11"
                tb_fkfs = "<font color=#0000ff>手工单,未付款</font>"
        End Select
    End Function
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        Dim fields, sqlx, dd_zhifu, page_bt As String
        fields = "dd_id,dd_Platform_uid,dd_uid,dd_name,dd_sl,dd_cp_hj,dd_cp_yf,dd_sgname,dd_sj,dd_fkfs,dd_zhifu"
        sqlx = ""
        dd_zhifu = "order by dd_id desc"
        ' The page size comes from the first row of wn_pz. That row must exist and hold a nonzero
        ' number, because the pager arithmetic at the end of Page_Load divides by it.
        page_bt = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        ' A status filter takes precedence, so a search term is ignored while dd_zhifu is present.
        ' Single quotes are doubled before the value enters the SQL text. sqlx starts with "and"
        ' so it can follow the "dd_id>0" condition in the count query.
        If ubb.query_string("dd_zhifu") <> "" Then
            sqlx = "and dd_zhifu='" & Replace(ubb.query_string("dd_zhifu"), "'", "''") & "'"
        Else
            If ubb.query_string("sou") <> "" Then
                sqlx = "and dd_uid like '%" & Replace(ubb.query_string("sou"), "'", "''") & "%' "
            End If
        End If
        If ubb.query_string("delete") = "dd" Then
            Dim check_dd_tb As New DataTable
            ' Val turns a non-numeric id into 0, so a bad delete_id finds no row and falls through
            ' to a delete that matches nothing.
            check_dd_tb = ubb.tables("select dd_zhifu from wn_cp_dd where dd_id=" & CLng(Val(ubb.query_string("delete_id")))) '检测订单是否正在进行交易，如果是进行中的订单，不允许删除
            ' Statuses 3, 4 and 8 are the paid-awaiting-shipment, shipped and refund-requested
            ' states labelled in tb_fkfs. The same rule is applied in the batch delete.
            If check_dd_tb.Rows.Count > 0 AndAlso (check_dd_tb.Rows(0)("dd_zhifu") = 3 Or check_dd_tb.Rows(0)("dd_zhifu") = 4 Or check_dd_tb.Rows(0)("dd_zhifu") = 8) Then
                Response.Write("<script>alert('对不起，你不能删除交易开始但未结束的订单！');history.back();</script>")
                Response.End()
            Else
                Dim delete_dd As String = "delete from wn_cp_dd where dd_id=" & CLng(Val(ubb.query_string("delete_id")))
                ubb.sql_execute(delete_dd)
            End If
            check_dd_tb.Dispose()
        End If
        dd_tb = ubb.tables(ubb.sql_page(page_bt, fields, "wn_cp_dd", "dd_id", ubb.query_string("page_ye"), sqlx, dd_zhifu, 1))
        Dim i As Integer
        For i = 0 To dd_tb.Rows.Count - 1
            With dd_tb.Rows(i)
                ' Overwrites the status column with its markup, so dd_zhifu no longer holds the
                ' numeric code after this loop.
                .Item("dd_zhifu") = tb_fkfs(dd_tb.Rows(i)("dd_zhifu"), dd_tb.Rows(i)("dd_Platform_uid"), dd_tb.Rows(i)("dd_fkfs"))
            End With
        Next
        data_dd.DataSource = dd_tb
        data_dd.DataBind()
        Dim rs_count As Integer = ubb.scalar("select count(*) from wn_cp_dd where dd_id>0" & sqlx)
        ' The page count is a ceiling division: 45 rows with a page size of 20 gives (45 + 19) \
        ' 20 = 3 pages.
        web_page.Text = ubb.web_page(rs_count, CLng(rs_count + page_bt - 1) \ page_bt)
    End Sub
    Protected Sub cp_sou_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cp_sou_ok.Click
        ' Redirects rather than filtering in place, so the search term goes into the query string
        ' and any status filter or page number is dropped.
        Response.Redirect("admin_add_changpin_dd.aspx?sou=" & Server.UrlEncode(dd_sou.Text))
    End Sub

    Protected Sub dd_quantity_delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dd_quantity_delete.Click
        ' dd_select arrives as the comma-joined values of the checked boxes. Each id is checked
        ' separately, and ids that are missing or in status 3, 4 or 8 are skipped without notice.
        If Not Request.Form("dd_select") = "" Then
            For i As Integer = 0 To (Request.Form("dd_select").Split(",").Length - 1)
                Dim check_dd_tb As New DataTable
                check_dd_tb = ubb.tables("select dd_zhifu from wn_cp_dd where dd_id=" & CLng(Val(Request.Form("dd_select").Split(",")(i))))
                If check_dd_tb.Rows.Count = 0 Then Continue For
                If check_dd_tb.Rows(0)("dd_zhifu") = 3 Or check_dd_tb.Rows(0)("dd_zhifu") = 4 Or check_dd_tb.Rows(0)("dd_zhifu") = 8 Then
                    Continue For
                Else
                    Dim delete_s As String = "delete from wn_cp_dd where dd_id=" & CLng(Val(Request.Form("dd_select").Split(",")(i)))
                    ubb.sql_execute(delete_s)
                End If
            Next
        End If
        ' Returns to the same page number after the batch, but the status filter and search term
        ' are not carried over.
        Response.Redirect("admin_add_changpin_dd.aspx?page_ye=" & ubb.query_string("page_ye"))
    End Sub

End Class
