Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Data
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class web_aspx_web_cp_pl_text
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Lists the approved comments for the product whose id arrives as cp_id, ten per page, and
    ''' lets a signed-in user add one comment per product. Page_Load reads the zero-based page from
    ''' pl_ye, wraps admin replies in a styled block, and binds a PagedDataSource to cp_pl_text.
    ''' cp_pl_ok_Click checks the session user, blocks repeats, masks http links, and inserts the
    ''' row with the review status from web_config.xml.
    ''' </summary>
    Public pl_ye_count, pl_ye_counts, pl_ye_counti As Integer
    Public ubb As New functionubb
    Public aclass, plye, pl_count_text As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim pl_ye As Integer
            ' A missing pl_ye means the first page; a non-numeric value fails the Integer
            ' conversion and ends in the Catch redirect.
            If ubb.query_string("pl_ye") = "" Then
                pl_ye = 0
            Else
                pl_ye = ubb.query_string("pl_ye")
            End If
            Dim cp_pl_dt As New DataTable
            ' CLng fails on a missing or non-numeric cp_id, which also leads to the error page;
            ' only rows marked 已审 are listed, newest first.
            cp_pl_dt = ubb.tables("select pl_hf,pl_user_name,pl_shijian,pl_nr from wn_cp_pl where pl_uid=" & CLng(ubb.query_string("cp_id")) & " and pl_verify='已审' order by pl_id desc")
            For i As Integer = 0 To cp_pl_dt.Rows.Count - 1
                ' Blank and &nbsp; replies stay as they are, so the template prints nothing extra
                ' for them.
                If cp_pl_dt.Rows(i)("pl_hf") <> "" And cp_pl_dt.Rows(i)("pl_hf") <> "&nbsp;" Then
                    cp_pl_dt.Rows(i)("pl_hf") = "<br /><br /><div class=text_cccccc_f3f3f3><span class=string_12_FF0000_bold>管理回复：</span><br />" & cp_pl_dt.Rows(i)("pl_hf") & "<br /></div>"
                End If

            Next
            Dim pds As New PagedDataSource

            pds.DataSource = cp_pl_dt.DefaultView
            pds.AllowPaging = True
            pds.PageSize = 10
            pds.CurrentPageIndex = pl_ye
            cp_pl_text.DataSource = pds
            cp_pl_text.DataBind()
            ' Holds the last valid page index; for example, 23 rows give 3 pages, so this becomes
            ' 2.
            pl_ye_count = pds.PageCount - 1
            pl_count_text = cp_pl_dt.Rows.Count
        Catch ex As Exception
            Response.Redirect(ubb.url() & "Server_Error.aspx")
        End Try
    End Sub
    Protected Sub cp_pl_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cp_pl_ok.Click
        If cp_pl_nr.Text = "" Then
            Exit Sub
        End If
        ' An empty decoded session name is treated as not signed in.
        Dim user_name As String = Server.UrlDecode(Session("user_name"))
        Dim is_user As String
        If user_name <> "" Then
            is_user = "True"
        Else
            is_user = "False"
        End If
        If is_user = "False" Then
            ' Response.End stops the request after the alert script, so the checks and insert
            ' below never run.
            Response.Write("<script>alert('评论提交失败!只有注册用户才能评论该商品');document.location.href='web_cp_pl_text.aspx?cp_id=" & ubb.query_string("cp_id") & "';</script>")
            Response.End()
            Exit Sub
        End If
        ' The count includes pending comments too, so one comment per user and product is allowed
        ' whatever its status.
        If ubb.scalar("select count(*) from wn_cp_pl where pl_user_name='" & Replace(user_name, "'", "''") & "' and pl_uid=" & CLng(ubb.query_string("cp_id"))) > 0 Then
            Response.Write("<script>alert('你已经提交过评论，请不要重复提交！谢谢你的支持');document.location.href='web_cp_pl_text.aspx?cp_id=" & ubb.query_string("cp_id") & "';</script>")
            Response.End()
            Exit Sub
        End If
        Dim cp_nr As String = ubb.nbb(cp_pl_nr.Text)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.com", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.net", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.org", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.cn", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.cc", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.info", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.mobi", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.tel", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.hk", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.biz", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.me", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.asia", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        cp_nr = Regex.Replace(cp_nr, "http\:\/\/([\s\S]*?)\.tv", "外链网址被屏蔽", RegexOptions.IgnoreCase)
        ubb.sql_execute("insert into wn_cp_pl(pl_uid,pl_user_name,pl_nr,pl_verify)values(" & CLng(ubb.query_string("cp_id")) & ",'" & Replace(user_name, "'", "''") & "','" & Replace(cp_nr, "'", "''") & "','" & Replace(ubb.xml_tables("web_config.xml", "pz_pl_sh"), "'", "''") & "')")
        ' A 未审 comment is hidden by Page_Load until approved, so the user gets an alert; otherwise
        ' a redirect reloads the list showing it.
        If ubb.xml_tables("web_config.xml", "pz_pl_sh") = "未审" Then
            Response.Write("<script>alert('评论已提交审核，请不要重复提交！谢谢你的支持');document.location.href='web_cp_pl_text.aspx?cp_id=" & ubb.query_string("cp_id") & "';</script>")
            Response.End()
        Else
            Response.Redirect("web_cp_pl_text.aspx?cp_id=" & ubb.query_string("cp_id"))
        End If

    End Sub
End Class
