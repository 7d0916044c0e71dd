Imports System.Data
Imports System.Data.SqlClient
Partial Public Class parrot_admin_new_diaocha
	Inherits System.Web.UI.Page
	Public ubb As New functionubb
	Public new_dc_tb As DataTable
	Public new_dc_tbs As DataTable
	Private sql_commandtext As String

	Protected Sub wn_dc_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wn_dc_ok.Click
		' An empty title shows the prompt in wn_dc_ts and returns before anything is inserted.
		If wn_dc_bt.Text = "" Then wn_dc_ts.Text = "请输入投票项目名称，控制在16个字内" : Exit Sub
		ubb.sql_execute("insert into wn_new_dc(wn_dc_bt)values('" & ubb.nbb(wn_dc_bt.Text) & "')")
		' Page_Load runs again so new_dc_tb is reloaded and includes the new row.
		Call Page_Load(sender, e)
	End Sub

	''' <summary>
	''' Returns the named query value as a Long in text, or "0" when it doesn't parse; "12" gives
	''' "12", "abc" gives "0".
	''' </summary>
	Private Function query_id(ByVal name As String) As String
		Dim value As Long
		If Long.TryParse(ubb.query_string(name), value) Then Return value.ToString()
		Return "0"
	End Function

	Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load		'新调查
		ubb.cms_anquan()
		' Only top-level rows (wn_dc_fid=0) are loaded, highest id first.
		new_dc_tb = ubb.tables("select * from wn_new_dc where wn_dc_fid=0 order by wn_dc_id desc")
		' Zeroes wn_dc_int on the child rows of id and clears its spread rows; both statements are
		' joined by ▓ into one call.
		If ubb.query_string("url") = "over" Then sql_commandtext = "update wn_new_dc set wn_dc_int=0 where wn_dc_fid=" & query_id("id") : sql_commandtext = sql_commandtext & "▓" & "delete from wn_new_dc_spread where s_uid='" & query_id("id") & "'" : ubb.sql_execute(sql_commandtext) : Response.Redirect("admin_new_diaocha.aspx")		'停用
		' Removes the row with this id, its child rows, and its spread rows.
		If Request.QueryString("url") = "delete" Then sql_commandtext = "delete from wn_new_dc where wn_dc_id=" & query_id("id") & " or wn_dc_fid=" & query_id("id") : sql_commandtext = sql_commandtext & "▓" & "delete from wn_new_dc_spread where s_uid='" & query_id("id") & "'" : ubb.sql_execute(sql_commandtext) : Response.Redirect("admin_new_diaocha.aspx")		'删除
		' Removes only the single row whose id is given in fid.
		If ubb.query_string("url") = "deletes" Then ubb.sql_execute("delete from wn_new_dc where wn_dc_id=" & query_id("fid")) : Response.Redirect("admin_new_diaocha.aspx")		'删除调查项目
	End Sub

End Class
