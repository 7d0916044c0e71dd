' Gathers forum statistics on load: counts of today's posts, yesterday's posts, all posts and all
' replies, then builds one comma-joined summary string per row of wn_bbs_lei, in bbs_lei_px order.
' Each summary holds id, name, color, image, post count, reply count and latest post time. The
' public fields hold these results once Page_Load has run.
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls

Public Class web_ascx_WebBbsControlA
    Inherits System.Web.UI.UserControl
    Public ubb As New functionubb
    Dim bbs_lei_tb As DataTable
    Public bbscategory_data() As String
    Public bbs_today, bbs_yesterday, bbs_text, bbs_reply As String
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Matches rows whose stored time text begins with the current culture's short date string.
        bbs_today = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_time like '" & Date.Now.ToShortDateString.ToString & "%'")
        bbs_yesterday = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_time like '" & Date.Now.AddDays(-1).ToShortDateString.ToString & "%'")
        bbs_text = ubb.scalar("select count(*) from wn_bbs_text")
        bbs_reply = ubb.scalar("select count(*) from wn_bbs_reply")
        bbs_lei_tb = ubb.tables("select * from wn_bbs_lei order by bbs_lei_px asc")
        ' With zero rows this gives an empty array, and the loop is skipped.
        ReDim bbscategory_data(bbs_lei_tb.Rows.Count - 1)
        For i_counter As Integer = 0 To bbs_lei_tb.Rows.Count - 1

            Dim text_count As String = ubb.scalar("select count(*) from wn_bbs_text where bbs_text_lei_uid=" & bbs_lei_tb.Rows(i_counter).Item("bbs_lei_id"))
            Dim reply_count As String = ubb.scalar("select count(*) from wn_bbs_reply where bbs_reply_lei_id=" & bbs_lei_tb.Rows(i_counter).Item("bbs_lei_id"))
            ' Categories without posts fall back to the current time.
            Dim bbs_time As String = Now
            If text_count > 0 Then
                ' The latest post is taken as the one with the highest bbs_text_id.
                bbs_time = ubb.tables("select top 1 bbs_text_time from wn_bbs_text where bbs_text_lei_uid=" & bbs_lei_tb.Rows(i_counter).Item("bbs_lei_id") & " order by bbs_text_id desc").rows(0).item("bbs_text_time")
            End If
            bbs_time = ubb.tostring_time(bbs_time, "yyyy-MM-dd HH:mm")
            ' For id 3 with 12 posts and 40 replies, this yields "3,name,color,img,12,40,time".
            bbscategory_data(i_counter) = bbs_lei_tb.Rows(i_counter).Item("bbs_lei_id") & "," & bbs_lei_tb.Rows(i_counter).Item("bbs_lei_name") & "," & bbs_lei_tb.Rows(i_counter).Item("bbs_lei_color") & "," & bbs_lei_tb.Rows(i_counter).Item("bbs_lei_img") & "," & text_count & "," & reply_count & "," & bbs_time

        Next

    End Sub

End Class
