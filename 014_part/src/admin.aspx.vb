''' <summary>
''' Writes the admin shell page as raw HTML frames: a top bar above a left pane and a main pane,
''' each loaded from its own page, after calling cms_anquan on ubb.
''' </summary>
Public Class parrot_admin
    Inherits System.Web.UI.Page
    Public ubb As New functionubb
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
       ' Called before any markup is written, so it runs ahead of the frameset output.
       ubb.cms_anquan()
Response.Write("<title>红鹦鹉后台管理系统</title>")
Response.Write("<meta http-equiv=""X-UA-Compatible"" content=""IE=EmulateIE7"" />")
Response.Write("<link rel=""Shortcut Icon"" href=""parrot.ico"">")
Response.Write("<frameset rows=""50,*"" cols=""*"" frameborder=""no"" border=""0"" framespacing=""0"">")
Response.Write("<frame src=""tou.aspx"" name=""topFrame"" scrolling=""No"" noresize=""noresize"" id=""topFrame"" />")

' Fills the outer frameset's second row, giving 236 pixels to the left frame and the rest to the
' main frame.
Response.Write("<frameset cols=""236,*"" frameborder=""no"" border=""0"" framespacing=""0"">")
Response.Write("<frame src=""zuo.aspx"" name=""leftFrame"" id=""leftFrame"" />")
Response.Write("<frame src=""admin_index.aspx"" name=""mainFrame"" id=""mainFrame"" />")
Response.Write("</frameset>")
Response.Write("</frameset>")
Response.Write("<noframes></noframes>")
    End Sub
End Class
