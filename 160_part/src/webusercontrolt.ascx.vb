' Renders and accepts a custom form whose definition is stored in wn_form. Page_Load reads the
' numeric id from the query string, loads that form's row and splits its form_from text on "|"
' into form_split, one entry per field. form_replace_text turns a field-type marker into HTML
' controls named form_text_<id>. On submit, the click handler collects the posted fields, joins
' them with "|", checks the content and captcha, stores the result and may send a notice mail; it
' relies on Page_Load having filled form_tables and form_split first.
Imports System.Data
Imports System.Data.OleDb
Imports System.Web

Public Partial Class web_ascx_WebUserControlT
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    ''' <summary>
    ''' Set only when the form row exists; otherwise it stays Nothing.
    ''' </summary>
    Public form_split() As String
    Public form_tables As DataTable

    ''' <summary>
    ''' Text markers are replaced anywhere in a, but list markers only when a is exactly the marker.
    ''' For example, a radio marker with values "x;y" gives two radios, and the first is checked.
    ''' </summary>
    Public Function form_replace_text(ByVal a As String, ByVal w As String, ByVal h As String, ByVal id As String, ByVal values As String) As String
        a = a.Replace("文本单行", "<input type=""text"" name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")
        a = a.Replace("文本多行", "<textarea name=""form_text_" & id & """ id=""form_text_" & id & """ style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""></textarea>")
        a = a.Replace("文本密码", "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""password"" style=""WIDTH: " & w & "px; HEIGHT:" & h & "px"" class=""text_autox22_cccccc""/>")

        ' This local shadows the form_split field. An empty values string still yields one empty
        ' item.
        Dim form_split() As String = values.Split(";"c)
        If a = "拉下菜单" Then
            Dim ts As String = "<select name=""form_text_" & id & """ id=""form_text_" & id & """>"
            For i As Integer = 0 To form_split.Length - 1
                ts += "<option>" & form_split(i) & "</option>"
            Next
            ts += "</select>"
            a = a.Replace("拉下菜单", ts)
        End If
        If a = "单选菜单" Then
            Dim ts As String = ""
            For i As Integer = 0 To form_split.Length - 1
                If i = 0 Then
                    ' All radios share one name so they form a single group.
                    ts += "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & form_split(i) & """ checked = ""checked"">" & form_split(i) & "  "
                Else
                    ts += "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""radio"" value=""" & form_split(i) & """>" & form_split(i) & "  "
                End If
            Next
            a = a.Replace("单选菜单", ts)
        End If
        If a = "多选菜单" Then
            Dim ts As String = ""
            For i As Integer = 0 To form_split.Length - 1
                ts += "<input name=""form_text_" & id & """ id=""form_text_" & id & """ type=""checkbox"" value=""" & form_split(i) & """>" & form_split(i) & "  "
            Next
            a = a.Replace("多选菜单", ts)
        End If

        Return a
    End Function

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Val then CStr reduces any query text to a number, so "12abc" becomes "12" and a missing
        ' id becomes "0".
        Dim form_id As String = CStr(Val(ubb.query_string("id")))
        form_tables = ubb.tables("select form_from,form_name from wn_form where form_id=" & form_id)
        ' The count check keeps Rows(0) from being read when no form matches.
        If ubb.scalar("select count(*) from wn_form where form_id=" & form_id) > 0 Then
            form_split = form_tables.Rows(0)("form_from").ToString.Split("|"c)
        End If
    End Sub

    Protected Sub web_form_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles web_form_ok.Click
        If form_tables.Rows.Count > 0 AndAlso form_tables.Rows(0)("form_from") <> "" Then
            Dim form_text As String = ""
            For i As Integer = 0 To form_split.Length - 1
                ' A missing field counts as empty, and a "|" typed by the user becomes "；" so it
                ' cannot add a separator. Each value ends with "|", so "a" and "b" give "a|b|".
                form_text += ubb.nbb(If(Request.Form("form_text_" & i), "").Replace("|", "；")) & "|"
            Next

            ' The checks run in order: an all-empty form, then a missing captcha, then a wrong
            ' captcha.
            If form_text.Replace("|", "") = "" Then
                Response.Write("<script>alert('对不起，你不能提交空表单');history.back();</script>")
                Response.End()
            ElseIf from_captcha.Text = "" Then
                Response.Write("<script>alert('请输入验证码!');history.back();</script>")
                Response.End()
            ElseIf from_captcha.Text <> Session("captcha_int") Then
                Response.Write("<script>alert('输入的验证码不正确!');history.back();</script>")
                Response.End()
            Else
                ' Removing the stored captcha means each code can be used for only one submission.
                Session.Remove("captcha_int")
                ' Doubling single quotes keeps the text inside its SQL string literal.
                ubb.sql_execute("insert into wn_form_text(form_text_uid,form_text_text)values('" & CStr(Val(ubb.query_string("id"))) & "','" & form_text.Replace("'", "''") & "')")
                ' Mail is sent only when the config value is exactly "True".
                If ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
                    Dim to_mail As String = "来自[" & "http://" & Request.Url.Authority & "]自定义表单[" & form_tables.Rows(0)("form_name") & "]的消息，请注意查收！"
                    Dim mail_content As String = ""
                    mail_content += "<DIV>提交时间：" & Now & "</DIV>"
                    mail_content += "<DIV>进入管理后台查阅详细信息：http://" & Request.Url.Authority & "</DIV>"
                    ubb.email_form(ubb.xml_tables("web_config.xml", "pz_mailurl"), to_mail, mail_content) '发送邮件给客户
                End If
                web_form_ts.Text = "提交成功，谢谢你对我们的支持"
            End If
        End If
    End Sub
End Class
