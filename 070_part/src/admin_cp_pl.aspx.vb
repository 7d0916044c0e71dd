' Lists a page of product comments from wn_cp_pl in a repeater, optionally only those whose
' pl_verify marks them unreviewed, and replaces each row's pl_nr with its product's cp_name for
' display. Three buttons take the comma-separated ids posted as cpspl_int_id and delete them or
' set pl_verify to one of its two values. Each button builds its statements in the shared
' sql_commandtext field, runs them in one sql_execute call, and then calls Page_Load again so the
' list shows the change.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class parrot_admin_cp_pl
  Inherits System.Web.UI.Page
  Protected WithEvents admin_cp_pl As Global.System.Web.UI.WebControls.Repeater
  Protected WithEvents cppl_quantity_verify As Global.System.Web.UI.WebControls.Button
  Protected WithEvents cppl_quantity_notverify As Global.System.Web.UI.WebControls.Button
  Protected WithEvents cppl_quantity_delete As Global.System.Web.UI.WebControls.Button
  Protected WithEvents web_page As Global.System.Web.UI.WebControls.Label
  Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
  Public ubb As New functionubb
  Private sql_commandtext As String
  Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ubb.cms_anquan()
    ' Only the delete button asks for confirmation; cancelling returns false in the browser, so no
    ' postback happens.
    Me.cppl_quantity_delete.Attributes.Add("onclick", "if (!confirm('您是否确认进行批量商品评论删除操作')) {return false;}")
    Dim strsearch As String = "pl_id,pl_nr,pl_user_name,pl_shijian,pl_uid,pl_verify"
    Dim pagesize As String
    Dim tiaojian As String = ""
    Dim paixu As String = "order by pl_id desc"
    pagesize = ubb.tables("select pz_bt from wn_pz").Rows(0).Item("pz_bt")
    ' Only the exact value "False" applies the filter; any other or missing value lists every
    ' comment.
    If ubb.query_string("pl_verify") = "False" Then
      tiaojian = "and pl_verify ='未审'"
    End If
    Dim dt As DataTable = ubb.tables(ubb.sql_page(pagesize, strsearch, "wn_cp_pl", "pl_id", ubb.query_string("page_ye"), tiaojian, paixu, 1))
    ' Walks backwards so RemoveAt(i) shifts only rows already visited.
    For i As Integer = dt.Rows.Count - 1 To 0 Step -1
      Dim dr As DataRow = dt.Rows(i)
      ' Comments whose product no longer exists are deleted here and taken out of this page's table.
      If ubb.scalar("select count(*) from wn_cp where cp_id=" & dr("pl_uid")) > 0 Then
        ' Changes only the in-memory table, so the stored comment text is untouched.
        dr("pl_nr") = ubb.tables("select cp_name from wn_cp where cp_id=" & dr("pl_uid")).rows(0).item("cp_name")
      Else
        ubb.sql_execute("delete from wn_cp_pl where pl_id=" & dr("pl_id"))
        dt.Rows.RemoveAt(i)
      End If
    Next i
    admin_cp_pl.DataSource = dt
    admin_cp_pl.DataBind()
    '分页列表
    Dim count As Integer = ubb.scalar("select count(*) from wn_cp_pl where pl_id>0" & tiaojian)
    ' Page count rounds up: with pagesize 20 and count 45, (45+19)\20 gives 3.
    web_page.Text = ubb.web_page(count, CInt(((count + pagesize - 1) \ pagesize)))
  End Sub
  Protected Sub cppl_quantity_delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cppl_quantity_delete.Click
    If Request.Form("cpspl_int_id") <> "" Then
      sql_commandtext = ""
      ' Entries that are not numbers are skipped by TryParse, so "5,x,9" yields two statements.
      For i As Integer = 0 To Request.Form("cpspl_int_id").Split(",").Length - 1
        Dim pl_id As Long
        If Long.TryParse(Request.Form("cpspl_int_id").Split(",")(i), pl_id) Then
          sql_commandtext = sql_commandtext & "▓delete from wn_cp_pl where pl_id=" & pl_id
        End If
      Next i
      If sql_commandtext <> "" Then
        ' Each statement was prefixed with the ▓ character, so the first one is stripped before
        ' execution.
        ubb.sql_execute(sql_commandtext.Remove(0, 1))
      End If
    End If
    ' Reloads the data after the update so the repeater reflects the new state.
    Page_Load(sender, e)
  End Sub
  Protected Sub cppl_quantity_verify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cppl_quantity_verify.Click
    If Request.Form("cpspl_int_id") <> "" Then
      sql_commandtext = ""
      For i As Integer = 0 To Request.Form("cpspl_int_id").Split(",").Length - 1
        Dim pl_id As Long
        If Long.TryParse(Request.Form("cpspl_int_id").Split(",")(i), pl_id) Then
          sql_commandtext = sql_commandtext & "▓update wn_cp_pl set pl_verify='已审' where pl_id=" & pl_id
        End If
      Next i
      If sql_commandtext <> "" Then
        ubb.sql_execute(sql_commandtext.Remove(0, 1))
      End If
    End If
    Page_Load(sender, e)
  End Sub
  Protected Sub cppl_quantity_notverify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cppl_quantity_notverify.Click
    If Request.Form("cpspl_int_id") <> "" Then
      sql_commandtext = ""
      For i As Integer = 0 To Request.Form("cpspl_int_id").Split(",").Length - 1
        Dim pl_id As Long
        If Long.TryParse(Request.Form("cpspl_int_id").Split(",")(i), pl_id) Then
          sql_commandtext = sql_commandtext & "▓update wn_cp_pl set pl_verify='未审' where pl_id=" & pl_id
        End If
      Next i
      If sql_commandtext <> "" Then
        ubb.sql_execute(sql_commandtext.Remove(0, 1))
      End If
    End If
    Page_Load(sender, e)
  End Sub
End Class
