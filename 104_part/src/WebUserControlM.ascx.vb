Imports System
Imports System.Data

Partial Class web_ascx_WebUserControlM
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Cart entries split from the shop_trolley cookie on commas; each entry is read as
    ''' "productId|quantity" by trolley_ok_Click. It stays Nothing when the cookie is missing or
    ''' empty.
    ''' </summary>
    Public shop_trolley() As String
    Private shop_trolley_string As String
    Public ubb As New functionubb
    ''' <summary>
    ''' Message text set by trolley_ok_Click when a check fails; it stays empty after a successful
    ''' submit.
    ''' </summary>
    Public ddplay As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        trolley_ok.ImageUrl = ubb.url() & "web_ascx/web_ascx_inages/img-45.gif"
        If IsPostBack = False Then '只运行一次
            ' The order number is a 12-hour timestamp followed by the digits of Rnd after its
            ' leading "0.", e.g. 0.7055475 gives "7055475". It is set only on the first load, so
            ' on postback the control keeps the number already shown, and trolley_ok_Click stores
            ' that number.
            shop_trolley_dd_bh.Text = DateTime.Now.ToString("yyyyMMddhhmmss") & Rnd.ToString.Substring(2) '订单编号
            '会员便捷填写资料
            If ubb.user_login_boolean = False Then
                ' Guests get this placeholder, so the name check in trolley_ok_Click still passes
                ' for them.
                dd_xm.Text = "未登陆用户"
            Else
                Dim user_tables As New DataTable
                ' The session user name is URL-decoded and its single quotes are doubled, which
                ' keeps it inside the SQL string literal.
                user_tables = ubb.tables("select user_uid,user_dh,user_mial,user_dz,user_qq,user_yz,user_name from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'")
                dd_xm.Text = user_tables.Rows(0).Item("user_uid")
                dd_dh.Text = user_tables.Rows(0).Item("user_dh")
                dd_email.Text = user_tables.Rows(0).Item("user_mial")
                dd_dz.Text = user_tables.Rows(0).Item("user_dz")
                dd_qq.Text = user_tables.Rows(0).Item("user_qq")
                dd_yp.Text = user_tables.Rows(0).Item("user_yz")
                dd_sgname.Text = user_tables.Rows(0).Item("user_name")
            End If
        End If

        '读取cookie
        If Request.Cookies("shop_trolley") Is Nothing Then
            ' With no cart cookie the order button is disabled, which keeps trolley_ok_Click from
            ' reading a missing cookie.
            trolley_ok.Enabled = False
        ElseIf Request.Cookies("shop_trolley").Value.Length = 0 Then
            trolley_ok.Enabled = False
        Else
            shop_trolley_string = Request.Cookies("shop_trolley").Value

            '删除产品
            If ubb.query_string("delete") <> "" Then
                ' Wrapping the cart in commas makes only whole entries match, e.g. ",5|2,15|1,"
                ' with delete=15|1 becomes ",5|2," and then "5|2". Without the wrapping, an entry
                ' "5|1" could match inside "15|1". The delete value must equal the full entry
                ' text.
                shop_trolley_string = ("," & shop_trolley_string & ",").Replace("," & ubb.query_string("delete") & ",", ",").Trim(","c)
                Response.Cookies("shop_trolley").Value = shop_trolley_string
                ' The redirect ends this request, so the later edit blocks and the split do not
                ' run, and the reloaded URL no longer carries the edit parameter.
                Response.Redirect("shoptrolley.aspx")
            End If

            '更新产品数量
            If ubb.query_string("shop") <> "" And ubb.query_string("shop_sl_up") <> "" Then
                ' The whole entry named by shop is swapped for the shop_sl_up text exactly as
                ' sent, e.g. shop=5|2 with shop_sl_up=5|3 turns "5|2,15|1" into "5|3,15|1".
                shop_trolley_string = ("," & shop_trolley_string & ",").Replace("," & ubb.query_string("shop") & ",", "," & ubb.query_string("shop_sl_up") & ",").Trim(","c)
                Response.Cookies("shop_trolley").Value = shop_trolley_string
                Response.Redirect("shoptrolley.aspx")
            End If

            '更新产品数量
            If ubb.query_string("shop") <> "" And ubb.query_string("shop_sl_dow") <> "" Then
                ' Same swap using shop_sl_dow; if both parameters are present, the block above
                ' runs first and redirects.
                shop_trolley_string = ("," & shop_trolley_string & ",").Replace("," & ubb.query_string("shop") & ",", "," & ubb.query_string("shop_sl_dow") & ",").Trim(","c)
                Response.Cookies("shop_trolley").Value = shop_trolley_string
                Response.Redirect("shoptrolley.aspx")
            End If


            ' Reached only when no edit parameter caused a redirect.
            shop_trolley = shop_trolley_string.Split(",")
            trolley_ok.Enabled = True
        End If
    End Sub

    Protected Sub trolley_delete_all_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trolley_delete_all.Click
        ' Blanking the value and back-dating the expiry makes the browser discard the cookie.
        Response.Cookies("shop_trolley").Value = ""
        Response.Cookies("shop_trolley").Expires = DateTime.Now.AddSeconds(-1)
        Response.Redirect("shoptrolley.aspx")
    End Sub

    Protected Sub trolley_ok_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles trolley_ok.Click
        ' Name, phone and address are required; any blank one stops the order before any database
        ' work.
        If dd_xm.Text = "" Or dd_dh.Text = "" Or dd_dz.Text = "" Then
            ddplay = "有必填项为填，请修正后重试"
            Exit Sub
        End If
        ' Declared as Object so the late-bound additions below accept whatever numeric type the
        ' price columns return.
        Dim shop_jg_tj As Object = 0 '运算总价格
        ' The cart is re-read from the request cookie rather than taken from Page_Load.
        shop_trolley = Request.Cookies("shop_trolley").Value.Split(",") 'cookie分组
        Dim shop_trolley_arry() As String '转换中间数据
        Dim shop_trolley_row As String '循环每行数据

        '运算购物车里的产品价格
        For shop_i As Integer = 0 To shop_trolley.Length - 1
            shop_trolley_row = shop_trolley(shop_i)
            shop_trolley_arry = shop_trolley_row.Split("|") '拆分当前行的cookie添加到数组
            Dim shop_cp_id As Long = CLng(shop_trolley_arry(0)) '产品编号
            Dim shop_cp_sl As Integer '产品数量
            ' A quantity must be a whole number of at least 1; an entry such as "7|0" or "7"
            ' aborts the whole order and nothing is inserted.
            If shop_trolley_arry.Length < 2 OrElse Not Integer.TryParse(shop_trolley_arry(1), shop_cp_sl) OrElse shop_cp_sl < 1 Then
                ddplay = "购物车中的商品数量有误，请修正后重试"
                Exit Sub
            End If
            Dim shop_cp_dj As Object '产品当前的单价
            ' A cp_tj value of "False" sends the list price cp_jg and the member discount cp_vipdz
            ' through user_shop_jg. Any other value uses the special price cp_tjjg unchanged.
            If ubb.tables("select cp_tj from wn_cp where cp_id=" & shop_cp_id).rows(0).item("cp_tj") = "False" Then '判读是否特价产品
                shop_cp_dj = ubb.user_shop_jg(ubb.tables("select cp_jg from wn_cp where cp_id=" & shop_cp_id).rows(0).item("cp_jg"), "False", ubb.tables("select cp_vipdz from wn_cp where cp_id=" & shop_cp_id).rows(0).item("cp_vipdz")) '普通产品判断打折情况
            Else
                shop_cp_dj = ubb.tables("select cp_tjjg from wn_cp where cp_id=" & shop_cp_id).rows(0).item("cp_tjjg") '特价产品自动不打折
            End If
            ' Example: a unit price of 12.5 with quantity 3 adds 37.5 to the subtotal.
            shop_jg_tj = shop_jg_tj + shop_cp_dj * shop_cp_sl '把最终的一条数据循环起来，依次相加
        Next
        ' Element 0 is appended to the column list and element 1 to the values list, so the two
        ' must always stay in step.
        Dim ddsj_swjg(1) As String '0 为订单数据主体，1为订单状态标识名称
        If ubb.user_login_boolean = False Then  '如果未登陆或者等于级别
            ddsj_swjg(0) = ",dd_fkfs,dd_zhifu"
            ddsj_swjg(1) = ",'货到付',11"
        Else
            ' Logged-in users whose session user_url differs from ubb.url are treated like guests.
            ' Only same-site users get no extra payment columns.
            If Session("user_url") <> ubb.url Then  '如果未登陆或者不同站点的用户仍然为电话支付
                ddsj_swjg(0) = ",dd_fkfs,dd_zhifu"
                ddsj_swjg(1) = ",'货到付',11"
            Else
                ddsj_swjg(0) = ""
                ddsj_swjg(1) = ""
            End If
        End If
        ' dd_hh stores the raw cart text with its quotes doubled, while dd_sl is fixed at '1' and
        ' dd_cp_id is the literal 'trolleys'. dd_cp_hj is the subtotal plus the configured freight
        ' pz_yf, e.g. 37.5 + "10" gives 47.5 through VB's late-bound numeric conversion.
        ubb.sql_execute("insert into wn_cp_dd(dd_uid,dd_name,dd_hh,dd_sl,dd_dh,dd_email,dd_qq,dd_dz,dd_yp,dd_xm,dd_sgname,dd_nr,dd_cp_id,dd_cp_jg,dd_cp_yf,dd_cp_hj" & ddsj_swjg(0) & ")values('" & _
                        shop_trolley_dd_bh.Text & "','购物车商品','" & _
                        Replace(Request.Cookies("shop_trolley").Value, "'", "''") & "','1','" & _
                        ubb.nbb(dd_dh.Text) & "','" & _
                        ubb.nbb(dd_email.Text) & "','" & _
                        ubb.nbb(dd_qq.Text) & "','" & _
                        ubb.nbb(dd_dz.Text) & "','" & _
                        ubb.nbb(dd_yp.Text) & "','" & _
                        ubb.nbb(dd_xm.Text) & "','" & _
                        ubb.nbb(dd_sgname.Text) & "','" & _
                        ubb.nbb(dd_nr.Text) & "','trolleys','" & _
                        shop_jg_tj & "','" & _
                        ubb.xml_tables("web_config.xml", "pz_yf") & "','" & _
                        shop_jg_tj + ubb.xml_tables("web_config.xml", "pz_yf") & "'" & _
                        ddsj_swjg(1) & ")")
        '邮件提示
        If ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
            '邮件主题
            Dim parrot_mail_main As String = "重要！来自[" & "http://" & Request.Url.Authority & "]购物车[" & shop_trolley_dd_bh.Text & "]的消息，请注意查收！"
            '邮件内容
            Dim parrot_mail_form As String = ""
            parrot_mail_form &= "<DIV>====================订单产品信息-发生于：" & Now() & "====================</DIV>"
            parrot_mail_form &= "<DIV>订单编号：" & shop_trolley_dd_bh.Text & "</DIV>"
            parrot_mail_form &= "<DIV>订单小计：" & shop_jg_tj & "元</DIV>"
            parrot_mail_form &= "<DIV>运输费用：" & ubb.xml_tables("web_config.xml", "pz_yf") & "元</DIV>"
            parrot_mail_form &= "<DIV>====================订单用户信息====================</DIV>"
            parrot_mail_form &= "<DIV>用户名：" & ubb.nbb(dd_xm.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>收货人姓名：" & ubb.nbb(dd_sgname.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>联系电话：" & ubb.nbb(dd_dh.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>QQ 或MSN：" & ubb.nbb(dd_qq.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>电子邮箱：" & ubb.nbb(dd_email.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>邮政编码：" & ubb.nbb(dd_yp.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>联系地址：" & ubb.nbb(dd_dz.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>备　　注：" & ubb.nbb(dd_nr.Text) & "</DIV>"
            parrot_mail_form &= "<DIV>进入管理后台查阅订单详细信息：" & "http://" & Request.Url.Authority & "</DIV>"
            ' The notice goes to the pz_mailurl address only when parrot_email in red_parrot.xml
            ' is exactly "True".
            ubb.email_form(ubb.xml_tables("web_config.xml", "pz_mailurl"), parrot_mail_main, parrot_mail_form)
        End If

        '清空cookie
        Response.Cookies("shop_trolley").Value = ""
        ' The cookie is removed only after the order row has been written, which empties the cart.
        Response.Cookies("shop_trolley").Expires = DateTime.Now.AddSeconds(-1)
        Response.Write("<script>alert('订单提交成功，请到会员中心完成支付,谢谢对我们的支持与信赖。');document.location.href='usercontrolpanel.aspx?panel_url=True';</script>")
        ' Ending the response stops the normal page render, so the client receives only the alert
        ' script, which then navigates to the member panel.
        Response.End()
    End Sub
End Class
