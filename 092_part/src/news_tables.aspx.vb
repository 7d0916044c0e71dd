' Sets the page's slogan, keywords, description and custom code from the category row matching the
' new_lei query value, or builds a search slogan from the sou value when no category is given.
' Missing rows or empty fields fall back to web_config.xml settings, and a row naming a binding
' table redirects instead.
Imports [Function]
Imports System.Web.SessionState

Partial Public Class news_tables
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Public ubb As New functionubb
    Public Slogan, Keywords, Description, NewsCatCode As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ubb.query_string("new_lei") <> "" Then '信息分类
            ' Val turns a non-numeric value into 0, so only a number is appended to the SQL text.
            Dim collectionsLei As DataTable = ubb.tables("select new_lei_keywords,new_lei_description,new_lei_description,new_lei_bt,new_lei_diycode,new_lei_binding_table from wn_new_lei where new_lei_id=" & Val(ubb.query_string("new_lei")))
            If collectionsLei.Rows.Count = 0 Then
                Keywords = ubb.xml_tables("web_config.xml", "pz_Keywords")
                Description = ubb.xml_tables("web_config.xml", "pz_Description")
            ElseIf collectionsLei.Rows(0)("new_lei_binding_table") <> "" Then
                ' Appends the current query string, such as "?new_lei=5", so the target receives
                ' the same parameters.
                Response.Redirect(collectionsLei.Rows(0)("new_lei_binding_table") & System.Web.HttpContext.Current.Request.Url.Query)
            Else
                If collectionsLei.Rows(0)("new_lei_keywords") = "" Then
                    Keywords = ubb.xml_tables("web_config.xml", "pz_Keywords")
                Else
                    Keywords = collectionsLei.Rows(0)("new_lei_keywords")
                End If
                NewsCatCode = collectionsLei.Rows(0)("new_lei_diycode")
                If collectionsLei.Rows(0)("new_lei_description") = "" Then
                    Description = ubb.xml_tables("web_config.xml", "pz_Description")
                Else
                    Description = collectionsLei.Rows(0)("new_lei_description")
                End If
                Slogan = collectionsLei.Rows(0)("new_lei_bt")
            End If
        Else
            ' The search term is HTML-encoded before it is placed in the slogan.
            Slogan = "站内搜索《" & Server.HtmlEncode(ubb.query_string("sou")) & "》"
        End If
        ' Response.Redirect ends the response by default, so these calls run only when no redirect
        ' happened.
        ubb.newslook_Power()
        ubb.control_ascx()
    End Sub

End Class
