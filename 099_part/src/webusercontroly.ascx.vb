''' <summary>
''' Lets a visitor place an order for one product. Page_Load fills the contact boxes from the
''' signed-in user's wn_user row, then resolves the product either from wn_cp by cp_id or from a
''' signed link. add_dd_ok_Click inserts the wn_cp_dd row and, if enabled, mails a notice. The two
''' methods share the userxx array: slot 6 holds the name, 7 hh, 9 the unit price, 10 yf, 12 the
''' order number and 13 fs. The array is not kept between requests, so the click handler relies on
''' Page_Load having refilled it earlier in the same postback, because ASP.NET raises Load before
''' control events.
''' </summary>
Public Class web_ascx_WebUserControlY
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Holds the quantity; it starts at 1 on first load, or takes sl from a signed link, and it is
    ''' the multiplier in the order total.
    ''' </summary>
    Protected WithEvents userxx8 As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_sgname As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_xm As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_dh As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_qq As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_yp As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_email As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_dz As System.Web.UI.WebControls.TextBox
    Protected WithEvents dd_nr As System.Web.UI.WebControls.TextBox
    Protected WithEvents add_dd_ok As System.Web.UI.WebControls.ImageButton

    ''' <summary>
    ''' Set by the click handler when a required field is empty; no order is written in that case.
    ''' </summary>
    Public ddplay As String
    Public shop_image_url As String
    Public ubb As New functionubb
    ''' <summary>
    ''' Fourteen slots; only 6, 7, 9, 10, 12 and 13 are used.
    ''' </summary>
    Public userxx(13) As Object

    Private usercp_dt As New DataTable
Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        add_dd_ok.ImageUrl = ubb.url() & "web_ascx/web_ascx_inages/shop_text/dd_ok.gif"
        If ubb.user_login_boolean() = False Then
            If IsPostBack = False Then
                dd_xm.Text = "未登陆用户"
                userxx8.Text = 1
            End If
        Else
            If IsPostBack = False Then
                Dim user_dt As New DataTable
                ' The session user name is URL-decoded and its quotes doubled; Rows(0) expects the
                ' query to return at least one row.
                user_dt = ubb.tables("select user_uid,user_dh,user_mial,user_dz,user_qq,user_yz,user_name from wn_user where user_uid='" & Replace(Server.UrlDecode(Session("user_name")), "'", "''") & "'")
                dd_xm.Text = user_dt.Rows(0).Item("user_uid")
                dd_dh.Text = user_dt.Rows(0).Item("user_dh")
                dd_email.Text = user_dt.Rows(0).Item("user_mial")
                dd_dz.Text = user_dt.Rows(0).Item("user_dz")
                dd_qq.Text = user_dt.Rows(0).Item("user_qq")
                dd_yp.Text = user_dt.Rows(0).Item("user_yz")
                dd_sgname.Text = user_dt.Rows(0).Item("user_name")
                userxx8.Text = 1
            End If
        End If
        If ubb.query_string("cp_id") <> "" Then
            ' Val turns cp_id into a number, so a non-numeric value becomes 0.
            usercp_dt = ubb.tables("select cp_name,cp_hh,cp_vipdz,cp_tj,cp_tjjg,cp_jg,cp_yf,cp_image from wn_cp where cp_id=" & Val(ubb.query_string("cp_id")))
            userxx(6) = usercp_dt.Rows(0).Item("cp_name")
            userxx(7) = usercp_dt.Rows(0).Item("cp_hh")
            ' When cp_tj is set, cp_tjjg is used as the price as it stands; otherwise the price
            ' comes from ubb.user_shop_jg with cp_jg and cp_vipdz.
            If usercp_dt.Rows(0).Item("cp_tj") = True Then
                userxx(9) = usercp_dt.Rows(0).Item("cp_tjjg")
            Else
              userxx(9) = ubb.user_shop_jg(usercp_dt.Rows(0).Item("cp_jg"), "False", usercp_dt.Rows(0).Item("cp_vipdz"))
            End If
            userxx(10) = usercp_dt.Rows(0).Item("cp_yf")
            ' The order number is the time as yyyyMMddhhmmss followed by the digits of Rnd after
            ' "0."; for example Rnd 0.7055475 adds "7055475".
            userxx(12) = DateTime.Now.ToString("yyyyMMddhhmmss") & Rnd().ToString().Substring(2)
            shop_image_url = "file_shopimages/sl/" & usercp_dt.Rows(0).Item("cp_image")

        Else
            shop_image_url = "file_shopimages/noimage.jpg"
            Dim cp_wz As String
            ' Rebuilds the link's parameters in a fixed order, each followed by "&", e.g.
            ' "?name=...&hh=A1&jg=20&sl=2&yf=5&fs=&time=...&"; only name is URL-encoded, so the
            ' signer must build the string the same way.
            cp_wz = "?"
            cp_wz = cp_wz & "name=" & Server.UrlEncode(Request.QueryString("name")) & "&"
            cp_wz = cp_wz & "hh=" & Request.QueryString("hh") & "&"
            cp_wz = cp_wz & "jg=" & Request.QueryString("jg") & "&"
            cp_wz = cp_wz & "sl=" & Request.QueryString("sl") & "&"
            cp_wz = cp_wz & "yf=" & Request.QueryString("yf") & "&"
            cp_wz = cp_wz & "fs=" & Request.QueryString("fs") & "&"
            cp_wz = cp_wz & "time=" & Request.QueryString("time") & "&"
            ' The link is accepted only if the MD5 of that string plus a fixed URL-encoded key
            ' equals the md5 parameter; any other link is sent to index.aspx.
            If ubb.md5(cp_wz & Server.UrlEncode("ORDER_LINK_SIGNING_SECRET")) = Request.QueryString("md5") Then
                userxx(6) = ubb.query_string("name")
                userxx(7) = ubb.query_string("hh")
                userxx(9) = ubb.query_string("jg")
                userxx8.Text = ubb.query_string("sl")
                userxx(10) = ubb.query_string("yf")
                userxx(12) = DateTime.Now.ToString("yyyyMMddhhmmss") & Rnd().ToString().Substring(2)
            Else
                Response.Redirect("index.aspx")
            End If

            End If

    End Sub

    Protected Sub add_dd_ok_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles add_dd_ok.Click
        Dim sqljs(1) As String


        ' dd_xm, dd_dh and dd_dz are required.
        If dd_xm.Text = "" Or dd_dh.Text = "" Or dd_dz.Text = "" Then
            ddplay = "有必填项为填，请修正后重试"
        Else
            ' Visitors who are not signed in, and sessions whose user_url differs from the current
            ' site URL, get the two extra payment columns with fixed values; other users leave
            ' both columns out of the insert.
            If ubb.user_login_boolean = False Then
                sqljs(0) = ",dd_fkfs,dd_zhifu"
                sqljs(1) = ",'货到付',11"
            Else
                If Session("user_url") <> ubb.url() Then
                    sqljs(0) = ",dd_fkfs,dd_zhifu"
                    sqljs(1) = ",'货到付',11"
                Else
                    sqljs(0) = ""
                    sqljs(1) = ""
                End If
            End If
            If ubb.query_string("fs") = "" Then
                ' With no fs in the query string, 0 is stored.
                userxx(13) = 0
            Else
                userxx(13) = Replace(ubb.query_string("fs"), "'", "''")
            End If
            ' The total is price × quantity + yf; for example 20 × 3 + 5 gives 65.
            ubb.sql_execute("insert into wn_cp_dd(dd_uid,dd_name,dd_hh,dd_sl,dd_dh,dd_email,dd_dz,dd_yp,dd_xm,dd_sgname,dd_nr,dd_qq,dd_cp_id,dd_cp_jg,dd_cp_yf,dd_cp_hj" & sqljs(0) & ",dd_fkfs_select)values('" & userxx(12) & "','" & Replace(userxx(6), "'", "''") & "','" & Replace(userxx(7), "'", "''") & "','" & userxx8.Text & "','" & ubb.nbb(dd_dh.Text) & "','" & ubb.nbb(dd_email.Text) & "','" & ubb.nbb(dd_dz.Text) & "','" & ubb.nbb(dd_yp.Text) & "','" & ubb.nbb(dd_xm.Text) & "','" & ubb.nbb(dd_sgname.Text) & "','" & ubb.nbb(dd_nr.Text) & "','" & ubb.nbb(dd_qq.Text) & "','" & Replace(ubb.query_string("cp_id"), "'", "''") & "'," & userxx(9) & "," & userxx(10) & "," & userxx(9) * userxx8.Text + userxx(10) & sqljs(1) & ",'" & userxx(13) & "')")


            ' Mail is sent only when the setting reads exactly "True".
            If ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
                Dim email_address As String
                Dim email_form As String
                email_address = "重要！来自[" & "http://" & Request.Url.Authority & "]" & "在线订单[" & userxx(12) & "]的消息，请注意查收！"
                email_form = ""
                email_form = email_form & "<DIV>====================订单产品信息-发生于：" & Now & "====================</DIV>"
                email_form = email_form + "<DIV>订单编号：" & userxx(12) & "</DIV>"
                email_form = email_form & "<DIV>产品名称：" & userxx(6) & "</DIV>"
                email_form = email_form & "<DIV>产品货号：" & userxx(7) & "</DIV>"
                email_form = email_form & "<DIV>产品单价：" & userxx(9) & "元</DIV>"
                email_form = email_form & "<DIV>运输费用：" & userxx(10) & "元</DIV>"
                email_form = email_form & "<DIV>购买数量：" & userxx8.Text & "</DIV>"
                email_form = email_form & "<DIV>====================订单用户信息====================</DIV>"
                email_form = email_form + "<DIV>用户名：" & ubb.nbb(dd_xm.Text) & "</DIV>"
                email_form = email_form + "<DIV>收货人姓名：" & ubb.nbb(dd_sgname.Text) & "</DIV>"
                email_form = email_form + "<DIV>联系电话：" & ubb.nbb(dd_dh.Text) & "</DIV>"
                email_form = email_form + "<DIV>QQ 或MSN：" & ubb.nbb(dd_qq.Text) & "</DIV>"
                email_form = email_form + "<DIV>电子邮箱：" & ubb.nbb(dd_email.Text) & "</DIV>"
                email_form = email_form + "<DIV>邮政编码：" & ubb.nbb(dd_yp.Text) & "</DIV>"
                email_form = email_form + "<DIV>联系地址：" & ubb.nbb(dd_dz.Text) & "</DIV>"
                email_form = email_form + "<DIV>备　　注：" & ubb.nbb(dd_nr.Text) & "</DIV>"
                email_form = email_form + "<DIV>进入管理后台查阅订单详细信息：" & "http://" & Request.Url.Authority & "</DIV>"
                ' Sends the HTML body to the address read from pz_mailurl, with email_address as
                ' the subject line.
                ubb.email_form(ubb.xml_tables("web_config.xml", "pz_mailurl"), email_address, email_form)

            End If
            Response.Write("<script>alert('订单提交成功，请到会员中心完成支付,谢谢对我们的支持与信赖。');document.location.href='usercontrolpanel.aspx?panel_url=True';</script>")
            ' Ends the response, so nothing after the script block is rendered.
            Response.End()
        End If
    End Sub
End Class
