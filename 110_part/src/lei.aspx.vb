Imports System.Data.SqlClient
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.SessionState

Public Class parrot_admin_bbs_lei
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents bbs_lei_name As System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_lei_color As System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_lei_catgory As System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_lei_manage As System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_lei_px As System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_lei_time As System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_lei_img As System.Web.UI.WebControls.TextBox
    Protected WithEvents bbs_lei_ok As System.Web.UI.WebControls.Button
    Protected WithEvents bbs_lei_up As System.Web.UI.WebControls.Button
    Protected WithEvents bbs_lei_ts As System.Web.UI.WebControls.Label
    Protected WithEvents bbs_lei_repeater As System.Web.UI.WebControls.Repeater
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Holds the delete batch that Page_Load builds; no other method reads it.
    ''' </summary>
    Dim sql_commandtext As String
    ''' <summary>
    ''' Each page instance gets its own helper; every permission check, query and SQL statement on
    ''' this page goes through it.
    ''' </summary>
    Public ubb As New functionubb

    ''' <summary>
    ''' Runs on every request, postbacks included. The list and form are set up only when both
    ''' xml_tables lookups return the string "True"; otherwise nothing is bound and both buttons
    ''' keep their markup visibility.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.xml_tables("red_parrot.xml", "parrot_user") = "True" Then
            If ubb.xml_tables("red_parrot.xml", "parrot_bbs") = "True" Then
                ' The category list is rebound on each load, so it reflects any delete or save
                ' from the previous request.
                bbs_lei_repeater.DataSource = ubb.tables("select bbs_lei_id,bbs_lei_name,bbs_lei_catgory from wn_bbs_lei")
                bbs_lei_repeater.DataBind()
                ' Uses And rather than AndAlso, so all three tests run; a delete needs the literal
                ' "delete" plus a numeric id, e.g. delete_bbs_lei=delete&delete_bbs_lei_id=7.
                If Request.QueryString("delete_bbs_lei") = "delete" And ubb.query_string("delete_bbs_lei_id") <> "" And IsNumeric(ubb.query_string("delete_bbs_lei_id")) Then

                    ' Three statements are joined with "▓" into one string for a single
                    ' sql_execute call. Posts and replies of the category go first, then the
                    ' category row itself.
                    sql_commandtext = "delete from wn_bbs_text where bbs_text_lei_uid=" & ubb.query_string("delete_bbs_lei_id")
                    sql_commandtext = sql_commandtext & "▓delete from wn_bbs_reply where bbs_reply_lei_id=" & ubb.query_string("delete_bbs_lei_id")
                    sql_commandtext = sql_commandtext & "▓delete from wn_bbs_lei where bbs_lei_id=" & ubb.query_string("delete_bbs_lei_id")

                    ubb.sql_execute(sql_commandtext)
                    ' Redirecting drops the delete parameters from the address, so a refresh does
                    ' not repeat the delete.
                    Response.Redirect("admin_bbs_lei.aspx")
                End If
                ' A numeric bbs_lei_id puts the page in edit mode; without one, the form adds a
                ' new category.
                If ubb.query_string("bbs_lei_id") <> "" And IsNumeric(ubb.query_string("bbs_lei_id")) Then
                    Dim bbs As DataTable = ubb.tables("select * from wn_bbs_lei where bbs_lei_id=" & ubb.query_string("bbs_lei_id"))
                    ' Fields are filled only on the first GET. On postback the values typed by the
                    ' user survive, so the update handler saves them instead of the stored ones.
                    If Not IsPostBack AndAlso bbs.Rows.Count > 0 Then

                        bbs_lei_name.Text = bbs.Rows(0).Item("bbs_lei_name")
                        bbs_lei_catgory.Text = bbs.Rows(0).Item("bbs_lei_catgory")
                        bbs_lei_color.Text = bbs.Rows(0).Item("bbs_lei_color")
                        bbs_lei_img.Text = bbs.Rows(0).Item("bbs_lei_img")
                        bbs_lei_manage.Text = bbs.Rows(0).Item("bbs_lei_manage")
                        bbs_lei_px.Text = bbs.Rows(0).Item("bbs_lei_px")
                        bbs_lei_time.Text = bbs.Rows(0).Item("bbs_lei_time")

                    End If

                    ' Only one button shows at a time, which decides whether a submit updates or
                    ' inserts.
                    bbs_lei_up.Visible = True
                    bbs_lei_ok.Visible = False
                Else

                    bbs_lei_up.Visible = False
                    bbs_lei_ok.Visible = True

                End If
            End If
        End If
    End Sub

    Protected Sub bbs_lei_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbs_lei_ok.Click
        If ubb.xml_tables("red_parrot.xml", "parrot_bbs") = "True" Then
            ' Requires name, icon, order and time. Any blank field stops the insert and shows the
            ' message.
            If bbs_lei_name.Text = "" Or bbs_lei_img.Text = "" Or bbs_lei_px.Text = "" Or bbs_lei_time.Text = "" Then
                bbs_lei_ts.Text = "分类名称与分类图标路径不能为空，请修正后重试！"
                Exit Sub

            End If
            ' Text fields pass through ubb.nbb; color, order and time only have single quotes
            ' doubled before being placed inside quoted SQL literals.
            ubb.sql_execute("insert into wn_bbs_lei(bbs_lei_name,bbs_lei_catgory,bbs_lei_color,bbs_lei_img,bbs_lei_manage,bbs_lei_px,bbs_lei_time)values('" & ubb.nbb(bbs_lei_name.Text) & "','" & ubb.nbb(bbs_lei_catgory.Text) & "','" & bbs_lei_color.Text.Replace("'", "''") & "','" & ubb.nbb(bbs_lei_img.Text) & "','" & ubb.nbb(bbs_lei_manage.Text) & "','" & bbs_lei_px.Text.Replace("'", "''") & "','" & bbs_lei_time.Text.Replace("'", "''") & "')")
            Response.Write("<script>alert('恭喜！你已经成功添加一个论坛分类模块');document.location.href='admin_bbs_lei.aspx';</script>")
            ' Ends the response right after the alert script, so no page markup follows it and the
            ' browser goes back to the list.
            Response.End()

        End If
    End Sub

    Protected Sub bbs_lei_up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbs_lei_up.Click
        ' Takes the row id again from the query string, so the form must post back to the same
        ' address that carried bbs_lei_id.
        If ubb.xml_tables("red_parrot.xml", "parrot_bbs") = "True" And IsNumeric(ubb.query_string("bbs_lei_id")) Then
            ' Unlike the insert handler, only name and icon are checked here; blank order or time
            ' values are saved as empty strings.
            If bbs_lei_name.Text = "" Or bbs_lei_img.Text = "" Then
                bbs_lei_ts.Text = "分类名称与分类图标路径不能为空，请修正后重试！"
                Exit Sub

            End If
            ubb.sql_execute("update wn_bbs_lei set bbs_lei_name='" & ubb.nbb(bbs_lei_name.Text) & "',bbs_lei_catgory='" & ubb.nbb(bbs_lei_catgory.Text) & "',bbs_lei_color='" & bbs_lei_color.Text.Replace("'", "''") & "',bbs_lei_img='" & ubb.nbb(bbs_lei_img.Text) & "',bbs_lei_manage='" & ubb.nbb(bbs_lei_manage.Text) & "',bbs_lei_px='" & bbs_lei_px.Text.Replace("'", "''") & "',bbs_lei_time='" & bbs_lei_time.Text.Replace("'", "''") & "' where bbs_lei_id=" & ubb.query_string("bbs_lei_id"))
            Response.Write("<script>alert('恭喜！你已经成功修改论坛分类模块信息');document.location.href='admin_bbs_lei.aspx';</script>")
            Response.End()

        End If
    End Sub
End Class
