' Records and tallies mood votes on one news item, keyed by the news_id query value and the
' visitor's IP. Page_Load enables the eight image buttons only on first load when that IP has no
' row for the item. ImageButton_Command inserts one row per IP, storing the button's CommandName
' as the chosen item. select_int reports an item's count, either raw or scaled against the item's
' total. The IP and news id are fields computed once per request and shared by all three methods.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class web_aspx_web_news_mood_select
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public ubb As New functionubb

    Dim user_ip As String = Replace(ubb.truthip(), "'", "''")
    ''' <summary>
    ''' Non-numeric input becomes "0", so news_id is always a digit string that can be placed
    ''' unquoted in the SQL.
    ''' </summary>
    Dim news_id As String = safe_number(ubb.query_string("news_id"))

    Private Shared Function safe_number(ByVal value As String) As String
        Dim number As Long
        If Long.TryParse(value, number) Then
            Return number.ToString()
        End If
        Return "0"
    End Function

    Public Function select_int(ByVal item_name As String, ByVal item_count As Integer) As Integer
        Dim all_count As Integer = ubb.scalar("select count(*) from wn_new_mood where mood_news_id=" & news_id & "")
        Dim item As Integer = ubb.scalar("select count(*) from wn_new_mood where mood_news_id=" & news_id & " and mood_select_item='" & Replace(item_name, "'", "''") & "'")
        ' An item_count of 1 asks for a share of 60 rather than the raw count.
        If item_count = 1 Then
            If item = 0 Then
                ' A zero item count also avoids dividing by a zero total.
                select_int = 0
            Else
                ' For example, 3 of 12 votes gives 0.25 * 60 = 15, and CInt rounds fractional
                ' results to the nearest whole number.
                select_int = CInt((item / all_count) * 60)
            End If
        Else
            select_int = item
        End If
    End Function

    Public Sub ImageButton_Command(ByVal sender As Object, ByVal e As CommandEventArgs)
        Dim other As Integer = ubb.scalar("select count(*) from wn_new_mood where mood_news_id=" & news_id & " and mood_user_ip='" & user_ip & "'")
        ' This re-check means a second post from the same IP adds no row, even if a button was
        ' still clickable.
        If other = 0 Then
            ubb.sql_execute("insert into wn_new_mood(mood_news_id,mood_user_ip,mood_select_item)values(" & news_id & ",'" & user_ip & "','" & Replace(e.CommandName, "'", "''") & "')")
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' On postbacks, and for an IP that has already voted, Enabled is not set here.
        If Not (IsPostBack) Then
            Dim other As Integer = ubb.scalar("select count(*) from wn_new_mood where mood_news_id=" & news_id & " and mood_user_ip='" & user_ip & "'")
            If other = 0 Then
                ImageButton1.Enabled = True
                ImageButton2.Enabled = True
                ImageButton3.Enabled = True
                ImageButton4.Enabled = True
                ImageButton5.Enabled = True
                ImageButton6.Enabled = True
                ImageButton7.Enabled = True
                ImageButton8.Enabled = True
            End If

        End If
    End Sub
End Class
