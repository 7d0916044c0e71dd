''' <summary>
''' Lets an admin choose which article categories a user gets, kept as a comma-separated list in
''' that user's user_grade column. On first load with an id in the query string, it builds a
''' checkbox list from the category text read from news_catgory.xml, then ticks each box whose value
''' is in the stored list. Without an id it redirects to admin_user.aspx. The button click rebuilds
''' the list from the ticked boxes, saves it and reloads the same page through a script alert.
''' </summary>
Public Class parrot_admin_user_grade
    Inherits System.Web.UI.Page
    Protected WithEvents user_grade As Global.System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents up_user_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Public ubb As New functionubb
    Public user_dt As New Data.DataTable
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
        If ubb.query_string("id") = "" Then
            Response.Redirect("admin_user.aspx")
        ElseIf Not IsPostBack Then
            '分类部分开始------------------------------------------------------------
            Dim cat_value = ubb.request_file("../web_xml/news_catgory.xml")
            Dim value() As String = cat_value.Split("|")
            Dim arr() As String
            Dim i As Integer
            Try
                For i = 0 To value.Length - 1
                    ' Each pipe-separated entry is read as name,value,flag: "News,3,True" adds an
                    ' enabled box News with value 3. Any other flag leaves the value equal to the
                    ' name and disables the box. An entry with fewer than three fields throws,
                    ' which shows the sync message below, but the boxes added before it stay.
                    arr = value(i).Split(",")
                    user_grade.Items.Add(arr(0))
                    If arr(2) = "True" Then
                        user_grade.Items(user_grade.Items.Count - 1).Value = arr(1)
                    Else
                        '失效的分类
                        user_grade.Items(user_grade.Items.Count - 1).Attributes.Add("disabled", "disabled")
                    End If
                Next i
            Catch ex As Exception
                Response.Write("<p align=""center"" style=""margin-top:20px;""><span style=""color:#e53333;font-size:18px;""><strong>文章分类列表同步错误，请移步到""文章分类管理""点击 同步分类列表，更新分类列表 </strong></span></p>")
            End Try
            '分类部分结束------------------------------------------------------------
            If ubb.tables("select user_grade from wn_user where user_id=" & CLng(Val(ubb.query_string("id")))).Rows(0).Item("user_grade") <> "" Then
                Dim cat_mom2() As String = ubb.tables("select user_grade from wn_user where user_id=" & CLng(Val(ubb.query_string("id")))).rows(0).Item("user_grade").ToString.Split(",")
                Dim k As Integer
                For k = 0 To cat_mom2.Length - 1
                    Try
                        ' FindByValue returns Nothing for a stored value with no matching box, and
                        ' the empty Catch skips it.
                        user_grade.Items.FindByValue(cat_mom2(k)).Selected = True
                    Catch ex As Exception
                    End Try
                Next k
            End If
        End If
    End Sub

    Protected Sub up_user_ok_Click(sender As Object, e As EventArgs) Handles up_user_ok.Click
        Dim gradestr As String = ""
        ' Text is empty when no box is ticked, so gradestr stays "" and the saved list is cleared.
        If user_grade.Text = "" Then

        Else
            Dim jj As Integer
            For jj = 0 To user_grade.Items.Count - 1
                If user_grade.Items(jj).Selected = True Then
                    gradestr = gradestr & user_grade.Items(jj).Value & ","
                End If
            Next
            ' Drops the trailing comma: ticking 3 and 7 gives "3,7," and then "3,7".
            gradestr = gradestr.Remove(gradestr.Length - 1, 1)
        End If

        ' Val followed by CLng turns a non-numeric id into 0.
        ubb.sql_execute("update wn_user set user_grade='" & gradestr.Replace("'", "''") & "' where user_id=" & CLng(Val(ubb.query_string("id"))))
        Response.Write("<script>alert('修改成功');document.location.href='admin_user_grade.aspx?id=" & CLng(Val(ubb.query_string("id"))) & "';</script>")
        Response.End()
    End Sub
End Class
