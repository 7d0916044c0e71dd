Partial Public Class qiye_admin_admin_diaocha
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Public dc_dt As New DataTable
    Protected WithEvents pz_dc As System.Web.UI.WebControls.TextBox

    '控件 'Button1' 的声明。
    '

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button

    '控件 'Label1' 的声明。
    '
    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label

    '控件 'add_dc_bt' 的声明。
    '
    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Protected WithEvents add_dc_bt As System.Web.UI.WebControls.TextBox

    '控件 'add_dc_ok' 的声明。
    '
    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Protected WithEvents add_dc_ok As System.Web.UI.WebControls.Button

    '控件 'add_dc_ts' 的声明。
    '
    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Protected WithEvents add_dc_ts As System.Web.UI.WebControls.Label

    '控件 'data_dc' 的声明。
    '
    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Protected WithEvents data_dc As System.Web.UI.WebControls.Repeater

    '控件 'form1' 的声明。
    '
    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    '不要删除或移动它。
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm


    Protected Sub add_dc_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_dc_ok.Click
        If add_dc_bt.Text = "" Then
            add_dc_ts.Text = "选项名不能为空"
        Else
            ubb.sql_execute("insert into wn_dc(dc_bt)values('" & ubb.nbb(add_dc_bt.Text) & "')")
            ' The list was bound in Page_Load before this handler ran, so the page reloads itself
            ' to show the new option.
            Response.Write("<script language=javascript>window.location.href=window.location.href;</script>")
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs before any data is read and before any query-string delete or reset is carried out.
        ubb.cms_anquan()
        dc_dt = ubb.tables("select * from wn_dc order by dc_id asc")
        data_dc.DataSource = dc_dt
        data_dc.DataBind()
        dc_dt.Dispose()
        '删除
        If ubb.query_string("delete_dc") = "True" Then
            ' Val turns a missing or non-numeric delete_id into 0, so CLng always receives a
            ' number.
            ubb.sql_execute("delete from wn_dc where dc_id=" & CLng(Val(ubb.query_string("delete_id"))))
            Response.Write("<script>alert('删除成功');document.location.href='admin_diaocha.aspx';</script>")
            Response.End()
        End If
        '修改
        If ubb.query_string("update") = "dc" Then
            ubb.sql_execute("update wn_dc set dc_jg=0 where dc_id=" & CLng(Val(ubb.query_string("update_id"))))
            ' Redirecting drops the update parameter, so refreshing the page does not repeat the
            ' reset.
            Response.Redirect("admin_diaocha.aspx")
        End If
        If ubb.query_string("update") = "dccount" Then
            ubb.sql_execute("update wn_dc set dc_jg=0")
            Response.Redirect("admin_diaocha.aspx")
        End If

        If Not IsPostBack Then
            ' Only on first load, so a posted title edit is not overwritten before Button1_Click
            ' reads it. Rows(0) needs at least one row in wn_pz, and an empty table throws here.
            pz_dc.Text = ubb.fnbb(ubb.tables("select pz_dc from wn_pz").Rows(0).Item("pz_dc"))
        End If
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Label1.Text = "调查标题修改成功！"
        ' With no WHERE clause, every row of wn_pz gets the title.
        Dim sql_text As String = "update wn_pz set pz_dc='" & ubb.nbb(pz_dc.Text) & "'"
        ubb.sql_execute(sql_text)
    End Sub

End Class
