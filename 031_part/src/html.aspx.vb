' Saves rendered pages of this site as static files: CreateText fetches a page from the current
' host through getpage, decodes it as UTF-8 in bytestobstr, and writes it to disk.
Imports System.IO
Partial Public Class parrot_admin_html
    Inherits System.Web.UI.Page
    Public ubb As New functionubb

    Public Function getpage(ByVal url)
        Dim oXMLHTTP
        oXMLHTTP = CreateObject("msxml2.xmlhttp")
        With oXMLHTTP
            ' False makes the request synchronous, so send returns only once the whole body has
            ' arrived.
            .open("get", url, False)
            .send()
            getpage = bytestobstr(.responsebody)
        End With
        oXMLHTTP = Nothing
    End Function
    Public Function bytestobstr(ByVal body)
        Dim objstream
        objstream = CreateObject("adodb.stream")
        objstream.type = 1
        objstream.mode = 3
        objstream.open()
        objstream.write(body)
        ' The bytes are written in binary mode (type 1), then rewound so that text mode (type 2)
        ' can decode them from the start.
        objstream.position = 0
        objstream.type = 2
        objstream.charset = "utf-8"
        bytestobstr = objstream.readtext
        objstream.close()
        objstream = Nothing
    End Function
    Sub CreateText(ByVal a As String, ByVal b As String)
        ' The same ubb.url prefix goes before both the target file path a and the fetched page
        ' path b.
        File.WriteAllText(Server.MapPath(ubb.url & a), getpage("http://" & Request.Url.Authority & ubb.url & b), System.Text.Encoding.GetEncoding("UTF-8"))
    End Sub

    Protected Sub html_index_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles html_index_ok.Click
        html_index_ts.Text = "更新预编译库成功"
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ubb.cms_anquan()
    End Sub
End Class
