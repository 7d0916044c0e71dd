Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Xml
Imports System.Net.WebRequestMethods
Imports Com.Alipay
Partial Class qiye_user_user_dindantext
	Inherits System.Web.UI.Page
	Public ubb As New functionubb
	Dim sql_commandtext As String
	Public userdd_dt As New DataTable
	Public shop_trolley() As String
	Public dd_fkfs_sing As String
	Public dd_fkfs_select As String
	Public user_goods_tb As DataTable
	Public payPlatform_sing As String = ubb.xml_tables("web_config.xml", "pz_payPlatform")

	''' <summary>
	''' Reads the order id from the dd_id query-string value with CLng. A missing or non-numeric
	''' value throws before any SQL is built. For example, dd_id=42 gives 42.
	''' </summary>
	Private Function order_id() As Long
		Return CLng(ubb.query_string("dd_id"))
	End Function

	''' <summary>
	''' Page_Load runs on every request, postbacks included, before any click or TextChanged
	''' handler, so userdd_dt and the other fields are already filled when those handlers read them.
	''' add_dd_ok_Click also calls it again at its end.
	''' </summary>
	Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		' A visitor who is not logged in gets an alert and the top frame is sent to the login
		' page; Response.End stops the rest of the request.
		If ubb.user_login_boolean = False Then
			Response.Write("<script>alert('你还没登陆无法访问，请登陆后重试');top.location='" & ubb.url & "User_Login.aspx';</script>")
			Response.End()
		End If
		' The per-user token held in Application must equal the copy in this Session, and the
		' session's stored site URL must equal ubb.url(). With Or rather than OrElse, both
		' comparisons are always evaluated; either mismatch clears the session keys and ends the
		' request.
		If Application.Item("user_login_app" & Session("user_id")) <> Session.Item("user_login_app" & Session("user_id")) Or Session("user_url") <> ubb.url() Then
			Session.Remove("user_longin")
			Session.Remove("user_name")
			Session.Remove("user_catgory_id")
			Session.Remove("user_catgory_name")
			Response.Write("<script>alert('亲爱的用户：您长时间没有操作，为了帐号安全请重新登录！');top.location='" & ubb.url() & "index.aspx';</script>")
			Response.End()
		End If
		' Every later Rows(0) assumes one order row exists; an id with no matching order leaves
		' the table empty, so the next line throws.
		userdd_dt = ubb.tables("select * from wn_cp_dd where dd_id=" & order_id())
		shop_trolley = userdd_dt.Rows(0)("dd_hh").Split(",")
		dd_fkfs_sing = userdd_dt.Rows(0)("dd_fkfs")
		dd_fkfs_select = userdd_dt.Rows(0)("dd_fkfs_select")
		' Controls are filled only on the first load, so values the user typed survive a postback;
		' each field ending in 2 shows the same column a second time.
		If Not IsPostBack Then
			dd_uid.Text = userdd_dt.Rows(0)("dd_uid")
			dd_name.Text = userdd_dt.Rows(0)("dd_name")
			dd_hh.Text = userdd_dt.Rows(0)("dd_hh")
			dd_sl.Text = userdd_dt.Rows(0)("dd_sl")
			dd_sl2.Text = userdd_dt.Rows(0)("dd_sl")
			dd_cp_jg.Text = userdd_dt.Rows(0)("dd_cp_jg")
			dd_cp_jg2.Text = userdd_dt.Rows(0)("dd_cp_jg")
			dd_cp_yf.Text = userdd_dt.Rows(0)("dd_cp_yf")
			dd_cp_yf2.Text = userdd_dt.Rows(0)("dd_cp_yf")
			dd_cp_hj.Text = userdd_dt.Rows(0)("dd_cp_hj")
			dd_cp_hj2.Text = userdd_dt.Rows(0)("dd_cp_hj")
			' Contact and remark fields go through ubb.fnbb before display, while the id, product
			' and price fields above are shown as stored.
			dd_sgname.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_sgname"))
			dd_xm.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_xm"))
			dd_dh.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_dh"))
			dd_qq.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_qq"))
			dd_email.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_email"))
			dd_yp.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_yp"))
			dd_dz.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_dz"))
			dd_nr.Text = ubb.fnbb(userdd_dt.Rows(0)("dd_nr"))
			dd_cp_id.Text = userdd_dt.Rows(0)("dd_cp_id")
			' The value "trolleys" in dd_cp_id skips the image lookup. Otherwise the image comes
			' from the wn_cp row whose cp_hh equals dd_hh, and any failure, such as no matching
			' row, falls back to noimage.jpg.
			If userdd_dt.Rows(0)("dd_cp_id") <> "trolleys" Then
				Try
					dd_img.ImageUrl = ubb.url() & "file_shopimages/sl/" & ubb.tables("select * from wn_cp where cp_hh='" & userdd_dt.Rows(0)("dd_hh") & "'").rows(0).item("cp_image")
				Catch ex As Exception
					dd_img.ImageUrl = ubb.url() & "file_shopimages/sl/noimage.jpg"
				End Try
			End If
		End If
		' "False" in dd_goods means no item has been applied yet. The query then lists this user's
		' valid items whose g_use_fw is below the goods subtotal. For example, dd_cp_jg 50 and
		' dd_sl 2 give a subtotal of 100, so an 订单金额 item qualifies when both its g_quantity and
		' its g_use_fw are below 100.
		If userdd_dt.Rows(0)("dd_goods") = "False" Then
			user_goods_tb = ubb.tables("select * from wn_goods where g_effective='有效' and g_site='订单运算' and g_use_fw<" & userdd_dt.Rows(0)("dd_cp_jg") * userdd_dt.Rows(0)("dd_sl") & " and (g_manner='订单金额'and g_quantity<" & userdd_dt.Rows(0)("dd_cp_jg") * userdd_dt.Rows(0)("dd_sl") & " or g_manner='运输费用' and g_quantity<" & userdd_dt.Rows(0)("dd_cp_yf") & ") and g_user_id='" & Session("user_id") & "'")
			repeater_user_goods.DataSource = user_goods_tb
			repeater_user_goods.DataBind()
		Else
			' Once an item is used, dd_goods holds its description, which is shown in goods_ts
			' instead of the list.
			user_goods_tb = ubb.tables("select * from wn_goods where g_id=0")
			goods_ts.Text = "  注意:此订单    " & userdd_dt.Rows(0)("dd_goods")
		End If
		' Status "0" shows the submit button and lets the quantity be edited; status "4" shows
		' only the confirm-receipt button; other statuses keep the controls as declared.
		If userdd_dt.Rows(0)("dd_zhifu") = "0" Then
			add_dd_ok.Enabled = True
			add_dd_ok.Visible = True
			add_qr_ok.Enabled = False
			add_qr_ok.Visible = False
			dd_sl.Enabled = True
		End If
		If userdd_dt.Rows(0)("dd_zhifu") = "4" Then
			add_qr_ok.Enabled = True
			add_qr_ok.Visible = True
			add_dd_ok.Enabled = False
			add_dd_ok.Visible = False
		End If
	End Sub
	Protected Sub add_dd_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_dd_ok.Click
		' If the login token no longer matches, nothing is saved and only the closing Page_Load
		' call runs.
		If Application.Item("user_login_app" & Session("user_id")) = Session.Item("user_login_app" & Session("user_id")) Then
			If dd_xm.Text = "" Or dd_dh.Text = "" Or dd_dz.Text = "" Or Request.Form("fkfs") = "" Then
				Response.Write("<script>alert('有必填项为填，请修正后重试');history.back();</script>")
			Else
				Dim yes_no As String = "True"
				Dim sql_zhifu As String = ""
				' The fkfs codes: "noweb" sets cash on delivery with status 11, and "redb" pays
				' from the user's red-coin balance with status 3. Any other code, such as
				' "alipay", leaves sql_zhifu empty, so the payment columns are not changed here.
				If Request.Form("fkfs") = "noweb" Then
					sql_zhifu = ",dd_fkfs='货到付',dd_zhifu=11"
				ElseIf Request.Form("fkfs") = "redb" Then
					' The balance is found by matching user_uid against the dd_xm text. For
					' example, a total of 120.5 with a balance of 100 is refused; with a balance
					' of 150, the balance drops to 29.5.
					Dim old_order_index As Single = ubb.tables("select dd_cp_hj from wn_cp_dd where dd_id=" & order_id()).rows(0).item("dd_cp_hj")
					If ubb.tables("select * from wn_user where user_uid='" & dd_xm.Text.Replace("'", "''") & "'").rows(0).item("user_redB") < old_order_index Then
						yes_no = "False"
						Response.Write("<script>alert('你的 红币 不足于支付本次消费！请登录会员中心充值。');history.back();</script>")
						Response.End()
					Else
						ubb.sql_execute("update wn_user set user_redB=user_redB-" & old_order_index & " where user_uid='" & dd_xm.Text.Replace("'", "''") & "'")
						sql_zhifu = ",dd_fkfs='红币支付',dd_zhifu=3"
						' The note is prepended before the update below, so it is saved with the
						' remarks.
						dd_nr.Text = "支付红币：" & old_order_index & "  个" & vbLf & dd_nr.Text
					End If
				End If
				If yes_no = "True" Then
					' Writes the edited contact fields through ubb.nbb, with the payment fragment,
					' if any, appended to the SET list; dd_xm itself is not written back.
					ubb.sql_execute("update wn_cp_dd set dd_sgname='" & ubb.nbb(dd_sgname.Text) & "',dd_dh='" & ubb.nbb(dd_dh.Text) & "',dd_qq='" & ubb.nbb(dd_qq.Text) & "',dd_email='" & ubb.nbb(dd_email.Text) & "',dd_yp='" & ubb.nbb(dd_yp.Text) & "',dd_dz='" & ubb.nbb(dd_dz.Text) & "',dd_nr='" & ubb.nbb(dd_nr.Text) & "'" & sql_zhifu & " where dd_id=" & order_id())
					' The notice is mailed to the address under pz_mailurl only when parrot_email
					' is "True"; only the alipay and noweb codes are replaced by readable names in
					' its text.
					If ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
						Dim youjb As String = "交易创建提示！来自[http://" & Request.Url.Authority & "]订单[" & dd_uid.Text & "]交易创建通知，请注意查收！"
						Dim ybut As String = ""
						ybut &= "<DIV>订单号:" & dd_uid.Text & " 与 " & Now & " 以 " & Request.Form("fkfs").Replace("alipay", "支付宝担保交易").Replace("noweb", "货到付款") & " 的方式创建交易记录，并已经确认交易</DIV>"
						ybut &= "<DIV>进入管理后台查阅订单确认付款详细信息：http://" & Request.Url.Authority & "</DIV>"
						ubb.email_form(ubb.xml_tables("web_config.xml", "pz_mailurl"), youjb, ybut)
					End If
				End If
				' The total is read again after the update and passed as a string as the price for
				' the Alipay request.
				Dim order_shi As String = ubb.tables("select top 1 dd_cp_hj from wn_cp_dd where dd_id=" & order_id()).rows(0).item("dd_cp_hj")
				If Request.Form("fkfs") = "alipay" Then
					'以下为支付宝支付
					Dim out_trade_no As String = dd_uid.Text
					Dim subject As String = dd_name.Text.Replace(" ", "")
					Dim body As String = dd_name.Text.Replace(" ", "")
					Dim price As String = order_shi
					'物流配送费用 一份订单只能有一次物流配送费用，这个不能动态地选择输入不同的配送费用。这里默认为0
					Dim logistics_fee As String = "0"
					'物流配送方式：POST（平邮）、EMS（EMS）、EXPRESS（其他快递）
					Dim logistics_type As String = "EXPRESS"
					'物流支付方式：SELLER_PAY（卖家承担运费）、BUYER_PAY（买家承担运费）
					Dim logistics_payment As String = "BUYER_PAY"
					'商品数量，建议默认为1，不改变值。这样做的原因是和ERP系统的订单商品数据统一，不能出现订单上数量是1，但是实际商品库存
					'默认就分配了2件或者更多件的现象。
					Dim quantity As String = "1"
					'收货人及地址信息
					Dim receive_name As String = dd_xm.Text
					Dim receive_address As String = dd_dz.Text
					Dim receive_zip As String = dd_yp.Text
					Dim receive_phone As String = dd_dh.Text
					Dim receive_mobile As String = ""
					'其他参数
					Dim show_url As String = "http://" + Request.Url.Authority

					' SortedDictionary keeps the parameters ordered by key no matter the order in
					' which they are added.
					Dim sParaTemp As New SortedDictionary(Of String, String)

					sParaTemp.Add("body", body)
					sParaTemp.Add("logistics_fee", logistics_fee)						'物流配送费用 一份订单只能有一次物流配送费用，这个不能动态地选择输入不同的配送费用。这里默认为0
					sParaTemp.Add("logistics_payment", logistics_payment)				'物流支付方式：SELLER_PAY（卖家承担运费）、BUYER_PAY（买家承担运费）
					sParaTemp.Add("logistics_type", logistics_type)					'物流配送方式：POST（平邮）、EMS（EMS）、EXPRESS（其他快递）
					sParaTemp.Add("out_trade_no", out_trade_no)
					sParaTemp.Add("payment_type", "1")
					sParaTemp.Add("price", price)
					sParaTemp.Add("quantity", quantity)								'商品数量，建议默认为1，不改变值。这样做的原因是和ERP系统的订单商品数据统一，不能出现订单上数量是1，但是实际商品库存在不确定的情况下有分配了2件或者更多件的现象。
					sParaTemp.Add("receive_address", receive_address)
					sParaTemp.Add("receive_mobile", receive_mobile)
					sParaTemp.Add("receive_name", receive_name)
					sParaTemp.Add("receive_phone", receive_phone)
					sParaTemp.Add("receive_zip", receive_zip)
					sParaTemp.Add("show_url", show_url)
					sParaTemp.Add("subject", subject)

					Dim zf As New Service																							'自动跳转支付页面
					Dim sHtml As String = zf.Create_partner_trade_by_buyer(sParaTemp)												'form表单生成
					' Hiding the page leaves only the HTML returned by Service in the response.
					Page.Visible = False
					Response.Write(sHtml)
					'支付宝支付end
				Else
					' Every other payment code ends with a success alert that reloads this order
					' page.
					Response.Write("<script>alert('交易创建成功，我们会尽快对订单进行处理！谢谢您的支持');document.location.href='user_dindantext.aspx?dd_id=" & ubb.query_string("dd_id") & "';</script>")
				End If
			End If
		End If
		' Re-running Page_Load re-reads the saved order, so button states and the item list
		' reflect the new status; text boxes are not refilled because this is a postback.
		Page_Load(sender, e)
	End Sub
	''' <summary>
	''' The quantity can change only while no item is applied; an empty value or "0" is refused, and
	''' other text is not checked here.
	''' </summary>
	Protected Sub dd_sl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dd_sl.TextChanged
		If userdd_dt.Rows(0)("dd_goods") = "False" Then
			If dd_sl.Text = "" Or dd_sl.Text = "0" Then
				Response.Write("<script>alert('数量至少为1');document.location.href='user_dindantext.aspx?dd_id=" & ubb.query_string("dd_id") & "';</script>")
				Response.End()
			Else
				sql_commandtext = "update wn_cp_dd set dd_sl='" & dd_sl.Text.Replace("'", "''") & "' where dd_id=" & order_id()
				' The stored dd_goods_quantity text is placed inside round(...), so the database
				' evaluates it. For example, "(dd_cp_jg*dd_sl+dd_cp_yf)" with dd_cp_jg 50, a new
				' dd_sl of 3 and dd_cp_yf 10 gives 160 when it runs after the quantity update.
				sql_commandtext &= "▓update wn_cp_dd set dd_cp_hj=round(" & userdd_dt.Rows(0)("dd_goods_quantity") & ",2) where dd_id=" & order_id()
				ubb.sql_execute(sql_commandtext)
				Response.Redirect("user_dindantext.aspx?dd_id=" & ubb.query_string("dd_id"))
			End If
		Else
			Response.Write("<script>alert('你已经使用了物品，不能修改订单商品数量');document.location.href='user_dindantext.aspx?dd_id=" & ubb.query_string("dd_id") & "';</script>")
			Response.End()
		End If
	End Sub
	Protected Sub add_qr_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_qr_ok.Click
		Dim d_dt As DataTable = ubb.tables("select dd_cp_hj,dd_cp_yf from wn_cp_dd where dd_id=" & order_id())
		' Points are (total − freight) × pz_shop_jf, stored in an Integer, so VB rounds half to
		' even. For example, a total of 35 with freight 10 and a factor of 0.5 gives 12.5, which
		' becomes 12.
		Dim order_jf As Integer = (d_dt.Rows(0)("dd_cp_hj") - d_dt.Rows(0)("dd_cp_yf")) * ubb.xml_tables("web_config.xml", "pz_shop_jf")
		sql_commandtext = "update wn_cp_dd set dd_zhifu='5' where dd_id=" & order_id()
		' Marks the order as status 5 and credits the points to the user whose user_uid equals the
		' dd_xm text.
		sql_commandtext &= "▓update wn_user set user_jifen=user_jifen+" & order_jf & " where user_uid='" & dd_xm.Text.Replace("'", "''") & "'"
		ubb.sql_execute(sql_commandtext)
		Response.Write("<script>alert('交易完成，谢谢您对我们的信赖与支持');document.location.href='user_dindantext.aspx?dd_id=" & ubb.query_string("dd_id") & "';</script>")
	End Sub
	Protected Sub use_goods_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles use_goods_ok.Click
		Dim gen(2) As String
		' Acts only when no item is applied yet and the posted user_goods value is a numeric id
		' rather than "notusegoods" or empty.
		If userdd_dt.Rows(0)("dd_goods") = "False" And Not Request.Form("user_goods") = "notusegoods" And Not Request.Form("user_goods") = "" And IsNumeric(Request.Form("user_goods")) Then
			Dim goods_dt As DataTable = ubb.tables("select g_id,g_name,g_manner,g_equation,g_quantity from wn_goods where g_effective='有效' and g_id=" & Request.Form("user_goods"))
			If goods_dt.Rows.Count > 0 Then
				' gen(0) holds the operator and amount: 递减 subtracts and 乘以 multiplies.
				Select Case goods_dt.Rows(0)("g_equation")
					Case "递减"
						gen(0) = "-" & goods_dt.Rows(0)("g_quantity")
					Case "乘以"
						gen(0) = "*" & goods_dt.Rows(0)("g_quantity")
				End Select
				' gen(1) is an SQL expression over the order's own columns. An 订单金额 item with 乘以
				' 0.9 gives "(dd_cp_jg*dd_sl+dd_cp_yf)*0.9", which is 99 for 50, 2 and 10. A 运输费用
				' item with 递减 10 gives "(dd_cp_jg*dd_sl)+(dd_cp_yf-10)", which is 100.
				Select Case goods_dt.Rows(0)("g_manner")
					Case "运输费用"
						gen(1) = "(dd_cp_jg*dd_sl)+(dd_cp_yf" & gen(0) & ")"
					Case "订单金额"
						gen(1) = "(dd_cp_jg*dd_sl+dd_cp_yf)" & gen(0)
				End Select
				' Saves the expression text and item description, marks the item as used with the
				' current time, then recomputes the total and prepends the description to the
				' remarks; the three statements are joined by ▓ into one call.
				sql_commandtext = "update wn_cp_dd set dd_goods_quantity='" & gen(1) & "',dd_goods='使用物品：" & goods_dt.Rows(0)("g_name") & "   物品编号：No." & goods_dt.Rows(0)("g_id") & "   " & goods_dt.Rows(0)("g_manner") & "   " & goods_dt.Rows(0)("g_equation") & "   " & goods_dt.Rows(0)("g_quantity") & "' where dd_id=" & order_id()
				sql_commandtext &= "▓update wn_goods set g_effective='已使用',g_use_time='" & Now & "' where g_id=" & goods_dt.Rows(0)("g_id")
				sql_commandtext &= "▓update wn_cp_dd set dd_cp_hj=round(" & gen(1) & ",2) , dd_nr='使用物品：" & goods_dt.Rows(0)("g_name") & "   物品编号：No." & goods_dt.Rows(0)("g_id") & "   " & goods_dt.Rows(0)("g_manner") & "   " & goods_dt.Rows(0)("g_equation") & "   " & goods_dt.Rows(0)("g_quantity") & vbLf & ubb.nbb(dd_nr.Text) & "' where dd_id=" & order_id()
				ubb.sql_execute(sql_commandtext)
			End If
		End If
		' The redirect runs whether or not an item was applied, so the page reloads with the
		' stored state.
		Response.Redirect("user_dindantext.aspx?dd_id=" & ubb.query_string("dd_id"))
	End Sub
End Class
