Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class qiye_admin_admin_gg
    Inherits System.Web.UI.Page
    Protected WithEvents add_gg_fs As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents add_gg_wz As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents add_gg_page As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents add_gg_px As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents add_jsnumber As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents add_gg_url As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents add_gg_sm As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents add_gg_html As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents add_gg_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents up_gg_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents add_gg_ts As Global.System.Web.UI.WebControls.Label
    Protected WithEvents data_gg As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents gg_quantity_notverify As Global.System.Web.UI.WebControls.Button
    Protected WithEvents gg_quantity_verify As Global.System.Web.UI.WebControls.Button
    Protected WithEvents gg_quantity_delete As Global.System.Web.UI.WebControls.Button
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Shared helper instance; every query, statement, request check and text conversion on this
    ''' page goes through it.
    ''' </summary>
    Public ubb As New functionubb
    Dim dt As New DataTable '定义数据库数据表
    Dim dt2 As New DataTable '定义数据库数据表
    ''' <summary>
    ''' Validation flag holding a Boolean; each save handler resets it to True and each failed check
    ''' sets it to False, so only the first failing check's message stays in add_gg_ts.
    ''' </summary>
    Dim gg_sql As Object = False
    ''' <summary>
    ''' Built by the bulk handlers as a single string of statements, each prefixed with ▓; the
    ''' leading ▓ is removed before execution.
    ''' </summary>
    Dim sql_commandtext As String '定义批量执行字符
    ''' <summary>
    ''' Checks run in a fixed order and each later check runs only while gg_sql is still True, so
    ''' moving a check changes which message the user sees.
    ''' </summary>
    Protected Sub add_gg_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_gg_ok.Click
        gg_sql = True
        ' "-1" is the value of the four group header items in add_gg_wz, so choosing a header
        ' counts as choosing no position.
        If add_gg_wz.Text = "-1" Then
            gg_sql = False
            add_gg_ts.Text = "请选择广告图片显示的位置"
        End If
        ' Only the photo mode needs an image path; every other add_gg_fs value takes the Else
        ' branch and needs HTML instead.
        If add_gg_fs.Text = "photo" Then
            If gg_sql = True Then
                If add_gg_page.Text = "" Then
                    gg_sql = False
                    add_gg_ts.Text = "请输入广告显示图片的路径"
                End If
            End If
            If gg_sql = True Then
                ' The slideshow holds at most nine rows: with 9 rows already stored at that
                ' position the count is 9 >= 9 and the insert is refused. AndAlso skips the count
                ' query for other positions.
                If add_gg_wz.Text = "幻灯片九图轮显" AndAlso ubb.tables("select * from wn_gg where gg_wz='幻灯片九图轮显'").rows.count >= 9 Then
                    gg_sql = False
                    add_gg_ts.Text = "[幻灯片九图轮显]不能超过 9 个"
                End If
            End If
        Else
            If gg_sql = True Then
                ' Only the exact value "html" is refused for the slideshow; another non-photo
                ' value would pass this check and still need HTML below.
                If add_gg_fs.Text = "html" And add_gg_wz.Text = "幻灯片九图轮显" Then
                    gg_sql = False
                    add_gg_ts.Text = "[幻灯片九图轮显]只能支持图片方式显示，请修改后重试"
                End If
            End If
            If gg_sql = True Then
                If add_gg_html.Text = "" Then
                    gg_sql = False
                    add_gg_ts.Text = "广告Html代码不能为空"
                End If
            End If
        End If
        If gg_sql = True Then
            ' Spaces are removed from the path, link and description before they pass through
            ' ubb.nbb. The HTML keeps its spaces. The dropdown and plain text values only have
            ' single quotes doubled.
            ubb.sql_execute("insert into wn_gg (gg_page,gg_url,gg_sm,gg_wz,gg_px,gg_fs,gg_html,gg_jsnumber)values('" & ubb.nbb(add_gg_page.Text.Replace(" ", "")) & "','" & ubb.nbb(add_gg_url.Text.Replace(" ", "")) & "','" & ubb.nbb(add_gg_sm.Text.Replace(" ", "")) & "','" & add_gg_wz.Text.Replace("'", "''") & "','" & add_gg_px.Text.Replace("'", "''") & "','" & add_gg_fs.Text.Replace("'", "''") & "','" & ubb.nbb(add_gg_html.Text) & "','" & add_jsnumber.Text.Replace("'", "''") & "')")
            add_gg_ts.Text = "广告成功增加,但在默认情况下是[隐藏]的,请手动提交显示"
            ' Re-running Page_Load rebinds the repeater so the new row appears. IsPostBack is True
            ' here, so the dropdown is not rebuilt and the form fields keep what the user typed.
            Page_Load(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Runs ubb.cms_anquan before anything else on every request, including the extra calls made by
    ''' the button handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If Not IsPostBack Then
            ' Headers sit at indexes 0, 6, 8 and 10 with value "-1". Inserting or reordering items
            ' means updating the disable lines below.
            add_gg_wz.Items.Insert(0, New ListItem("=====系统广告显示=====", "-1"))
            add_gg_wz.Items.Insert(1, New ListItem("幻灯片九图轮显", "幻灯片九图轮显"))
            add_gg_wz.Items.Insert(2, New ListItem("在线客服右侧广告 [204*x]", "在线客服右侧"))
            add_gg_wz.Items.Insert(3, New ListItem("站点首页　L-1　[230*x]", "首页L-1"))
            add_gg_wz.Items.Insert(4, New ListItem("站点首页　R-2　[745*x]", "首页R-2"))
            add_gg_wz.Items.Insert(5, New ListItem("站点首页　R-3　[745*x]", "首页R-3"))
            add_gg_wz.Items.Insert(6, New ListItem("====文章子页广告位====", "-1"))
            add_gg_wz.Items.Insert(7, New ListItem("文章列表　L-1　[674*x]", "文章列表L-1"))
            add_gg_wz.Items.Insert(8, New ListItem("====文章正文广告位====", "-1"))
            add_gg_wz.Items.Insert(9, New ListItem("文章正文底部广告 [650*x]", "文章正文底部广告"))
            add_gg_wz.Items.Insert(10, New ListItem("=====自定义广告位=====", "-1"))
            add_gg_wz.Items.Insert(11, New ListItem("自定义广告", "自定义广告"))
        End If
        ' The disabled attribute is added again on every request, because ListItem attributes are
        ' not kept in view state and would be lost after a postback.
        add_gg_wz.Items(0).Attributes.Add("disabled", "disabled")
        add_gg_wz.Items(6).Attributes.Add("disabled", "disabled")
        add_gg_wz.Items(8).Attributes.Add("disabled", "disabled")
        add_gg_wz.Items(10).Attributes.Add("disabled", "disabled")
        Dim sql_up As String = ""
        ' An up_id switches the page into edit mode and limits the list to that one ad. Val reads
        ' only a leading number, so "12abc" gives 12 and "abc" gives 0.
        If ubb.query_string("up_id") <> "" Then
            add_gg_ok.Enabled = False
            up_gg_ok.Enabled = True
            sql_up = "where gg_id=" & CLng(Val(ubb.query_string("up_id")))
        End If
        ' With no up_id, every ad is listed, grouped by position descending and newest id first
        ' within each position.
        dt = ubb.tables("select gg_wz,gg_url,gg_page,gg_sm,gg_px,gg_fs,gg_html,gg_id,gg_px,gg_look,gg_jsnumber from wn_gg " & sql_up & " order by gg_wz desc ,gg_id desc")
        data_gg.DataSource = dt
        data_gg.DataBind()
        If IsPostBack = False Then
            ' Filling the form reads Rows(0), so it relies on up_id also being present and
            ' matching a stored ad. Otherwise row 0 would be the first ad of the whole list, or no
            ' row at all.
            If ubb.query_string("up_gg") = "True" Then
                add_gg_wz.Text = dt.Rows(0)("gg_wz")
                add_gg_url.Text = ubb.fnbb(dt.Rows(0)("gg_url"))
                add_gg_page.Text = ubb.fnbb(dt.Rows(0)("gg_page"))
                add_gg_sm.Text = ubb.fnbb(dt.Rows(0)("gg_sm"))
                add_gg_px.Text = dt.Rows(0)("gg_px")
                add_gg_fs.SelectedValue = dt.Rows(0)("gg_fs")
                add_gg_html.Text = ubb.fnbb(dt.Rows(0)("gg_html"))
                add_jsnumber.Text = ubb.fnbb(dt.Rows(0)("gg_jsnumber"))
            End If
        End If
        ' Disposal follows DataBind, so the repeater has already read the rows it needs.
        dt.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the same checks as adding, except the nine-row slideshow limit. The target row comes
    ''' from up_id in the query string, not from the form.
    ''' </summary>
    Protected Sub up_gg_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_gg_ok.Click
        gg_sql = True
        If add_gg_wz.Text = "-1" Then
            gg_sql = False
            add_gg_ts.Text = "请选择广告图片显示的位置"
        End If
        If add_gg_fs.Text = "photo" Then
            If gg_sql = True Then
                If add_gg_page.Text = "" Then
                    gg_sql = False
                    add_gg_ts.Text = "请输入广告显示图片的路径"
                End If
            End If
        Else
            If gg_sql = True Then
                If add_gg_fs.Text = "html" And add_gg_wz.Text = "幻灯片九图轮显" Then
                    gg_sql = False
                    add_gg_ts.Text = "[幻灯片九图轮显]只能支持图片方式显示，请修改后重试"
                End If
            End If
            If gg_sql = True Then
                If add_gg_html.Text = "" Then
                    gg_sql = False
                    add_gg_ts.Text = "广告Html代码不能为空"
                End If
            End If
        End If
        If gg_sql = True Then
            ' All fields, including the position, are overwritten for the row named by up_id,
            ' parsed with Val the same way as in Page_Load.
            ubb.sql_execute("update wn_gg set gg_page='" & ubb.nbb(add_gg_page.Text.Replace(" ", "")) & "',gg_url='" & ubb.nbb(add_gg_url.Text.Replace(" ", "")) & "',gg_px='" & add_gg_px.Text.Replace("'", "''") & "',gg_sm='" & ubb.nbb(add_gg_sm.Text.Replace(" ", "")) & "',gg_wz='" & add_gg_wz.Text.Replace("'", "''") & "',gg_fs='" & add_gg_fs.Text.Replace("'", "''") & "',gg_html='" & ubb.nbb(add_gg_html.Text) & "' ,gg_jsnumber='" & add_jsnumber.Text.Replace("'", "''") & "' where gg_id=" & CLng(Val(ubb.query_string("up_id"))))
            add_gg_ts.Text = "恭喜!您已经成功修改此广告"
            Page_Load(sender, e)
        End If
    End Sub
    Protected Sub gg_quantity_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gg_quantity_delete.Click
        ' gg_int_id holds the ticked ids joined by commas, because same-named form fields post as
        ' one comma-separated value. With nothing ticked, no statement runs but the list is still
        ' rebound.
        If Request.Form("gg_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("gg_int_id").Split(",").Length - 1
                ' For "3,7" this builds "▓delete from wn_gg where gg_id=3▓delete from wn_gg where
                ' gg_id=7". A non-numeric id becomes 0 through Val.
                sql_commandtext += "▓delete from wn_gg where gg_id=" & CLng(Val(Request.Form("gg_int_id").Split(",")(i)))
            Next
            ' Remove(0, 1) strips the leading ▓, so the string passed on starts with the first
            ' statement.
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub gg_quantity_verify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gg_quantity_verify.Click
        If Request.Form("gg_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("gg_int_id").Split(",").Length - 1
                ' This button sets the chosen ads to 隐藏 (hidden), using the same id parsing and ▓
                ' joining as the delete handler.
                sql_commandtext += "▓update wn_gg set gg_look='隐藏' where gg_id=" & CLng(Val(Request.Form("gg_int_id").Split(",")(i)))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
    Protected Sub gg_quantity_notverify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gg_quantity_notverify.Click
        If Request.Form("gg_int_id") <> "" Then
            sql_commandtext = ""
            For i As Integer = 0 To Request.Form("gg_int_id").Split(",").Length - 1
                ' This button sets the chosen ads to 显示 (shown), the value the verify handler's 隐藏
                ' is switched back to.
                sql_commandtext += "▓update wn_gg set gg_look='显示' where gg_id=" & CLng(Val(Request.Form("gg_int_id").Split(",")(i)))
            Next
            ubb.sql_execute(sql_commandtext.Remove(0, 1))
        End If
        Page_Load(sender, e)
    End Sub
End Class
