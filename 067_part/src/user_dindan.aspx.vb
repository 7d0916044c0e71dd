Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class user_user_dindan
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public ubb As New functionubb
    Private pds As New PagedDataSource
    Public random_int As New Random


    ''' <summary>
    ''' Turns an order's numeric status into HTML for the order list, using the payment method and
    ''' platform trade number to build payment links. The integer status is compared against string
    ''' case labels, so VB converts the two for comparison. Codes 1 and 2 paid by another method,
    ''' and any code outside 0–11, assign nothing, so the function returns Nothing and the cell
    ''' renders empty.
    ''' </summary>
    Public Function tb_fkfs(ByVal dd_zhifu As Integer, ByVal dd_id As Integer, ByVal Platform_uid As String, ByVal dd_fkfs As String) As String
        Select Case dd_zhifu
            Case "0"
                ' HtmlDecode turns each &#34; into a double quote so the href attribute is quoted,
                ' and the link opens a 900x530 popup with the order details for dd_id.
                tb_fkfs = Server.HtmlDecode("<a href=&#34;javascript:ShowHtmlString(900,530,'user_dindantext.aspx?dd_id=" & dd_id & "','订单详情');&#34; class=&#34;wuse12&#34;><font color=#000000>在线担保交易</font></a>")
            Case "1"
                If dd_fkfs = "支付宝" Then
                    tb_fkfs = Server.HtmlDecode("<a href=""https://lab.alipay.com/consume/record/buyerConfirmTrade.htm?tradeNo=" & Platform_uid & "&window=new"" target=""_blank""><font color=#ff0000>交易已创建 去付款</font></a>")
                End If
            Case "2"
                If dd_fkfs = "支付宝" Then
                    tb_fkfs = Server.HtmlDecode("<a href=""https://lab.alipay.com/consume/record/buyerConfirmTrade.htm?tradeNo=" & Platform_uid & "&window=new"" target=""_blank""><font color=#ff0000>地址已填写 去付款</font></a>")
                End If
            Case "3"
                tb_fkfs = "<font color=#0000ff>已付款  等待对方发货</font>"
            Case "4"
                If dd_fkfs = "支付宝" Then
                    ' Status 4 paid through Alipay links to the Alipay page for confirming receipt
                    ' of goods, identified by the trade number in Platform_uid.
                    tb_fkfs = "<a href=""https://lab.alipay.com/consume/queryTradeDetail.htm?actionName=CONFIRM_GOODS&tradeNo=" & Platform_uid & """ target=""_blank""><font color=#ff0000>已发货 去确认收货</font></a>"
                Else
                    tb_fkfs = "<font color=#ff0000>已发货 去确认收货</font>"
                End If
            Case "5"
                tb_fkfs = "<font color=#999999>交易成功</font>"
            Case "6"
                tb_fkfs = "<font color=#999999>交易关闭</font>"
            Case "7"
                tb_fkfs = "<font color=#ff0000>价格已修改 去付款</font>"
            Case "8"
                tb_fkfs = "<font color=#0000ff>已提交退款申请</font>"
            Case "9"
                tb_fkfs = "<font color=#ff0000>已成功退款</font>"
            Case "10"
                tb_fkfs = "<font color=#999999>成功退款交易关闭</font>"
            Case "11"
                tb_fkfs = "<font color=#ff0000>手工单,未付款</font>"
        End Select
    End Function

    Protected WithEvents user_dingdan As Repeater
    Protected WithEvents web_page As Label
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A visitor who is not logged in gets an alert, and the top frame is redirected to the
        ' login page. Response.End stops the request so no order data is queried.
        If ubb.user_login_boolean = False Then
            Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url & "User_Login.aspx';</script>")
            Response.End()
        End If
        '用户是否登录
        If Application("user_login_app" & Session("user_id")) <> Session("user_login_app" & Session("user_id")) Or Session("user_url") <> ubb.url Then
            Session.Remove("user_longin")
            Session.Remove("user_name")
            Session.Remove("user_catgory_id")
            Session.Remove("user_catgory_name")

            Response.Write("<script>alert('亲爱的用户：您长时间没有操作，为了帐号安全请重新登录！');top.location='" & ubb.url & "index.aspx';</script>")
            Response.End()
        End If
        Dim so, bt, bth, spe_id As String
        bth = "dd_id,dd_name,dd_cp_hj,dd_sj,dd_fkfs,dd_zhifu,dd_Platform_uid"
        ' Restricts orders to the logged-in user's name from the session, URL-decoded, with single
        ' quotes doubled so the name stays one SQL string literal.
        spe_id = " and dd_xm='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'"
        so = "order by dd_id desc"
        Dim pz As DataTable

        ' Page size comes from the first row of wn_pz, and later calls depend on it for both
        ' paging and the page count.
        bt = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
        pz = New DataTable
        pz = ubb.tables(ubb.sql_page(bt, bth, "wn_cp_dd", "dd_id", ubb.query_string("page_ye"), spe_id, so, 2))
        Dim dr As DataRow
        For i As Integer = 0 To pz.Rows.Count - 1
            dr = pz.Rows(i)
            ' Overwrites the status column with its rendered HTML, so the Repeater binds display
            ' text rather than the code.
            dr("dd_zhifu") = (tb_fkfs(pz.Rows(i)("dd_zhifu"), pz.Rows(i)("dd_id"), pz.Rows(i)("dd_Platform_uid"), pz.Rows(i)("dd_fkfs")))
        Next
        user_dingdan.DataSource = pz
        user_dingdan.DataBind()
        Dim rs As Integer
        ' "dd_id>0" supplies a WHERE clause so the filter's leading "and" can attach, and the
        ' total counts only this user's orders.
        rs = ubb.scalar("select count(*) from wn_cp_dd where dd_id>0" & spe_id)
        ' Integer ceiling division gives the page count: 25 rows at 10 per page is (25+9)\10 = 3.
        web_page.Text = ubb.web_page(rs, (rs + bt - 1) \ bt)  '返回分页页面

    End Sub
End Class
