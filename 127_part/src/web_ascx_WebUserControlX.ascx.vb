' Loads the single product named by the cp_id query value, computes a display size for its image,
' and writes its annex entries into a label as HTML rows. Page_Load fills the public fields
' (cp_dt, pz_cp_dt, str) for the control's markup to read. The product query must run first,
' because the image path and the annex both come from its first row.
Imports system.Drawing

Public Class web_ascx_WebUserControlX
    Inherits System.Web.UI.UserControl
    Protected WithEvents shop_text_annex_lable As System.Web.UI.WebControls.Label
    Public url, urlint As String
    ''' <summary>
    ''' cp_dt holds the product row; pz_cp_dt holds every wn_pz row's pz_cn and pz_zhifu columns.
    ''' </summary>
    Public cp_dt, pz_cp_dt As New DataTable
    Public width, height, newwidth, newheight As Integer
    ''' <summary>
    ''' Holds the HTML size attributes, set only when the image is larger than 330 on a side;
    ''' otherwise it stays Nothing.
    ''' </summary>
    Public str As String
    Public ubb As New Functionubb
    Public shopshowItem_sing As String = ubb.xml_tables("web_config.xml", "pz_shopshowItem")

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
       
        url = ubb.query_string("cp_id")
        ' A value such as "12.html" becomes "12", which Int then converts for the query.
        urlint = url.ToString.Replace(".html", "")
        cp_dt = ubb.tables("select cp_name,cp_image,cp_vipdz,cp_tj,cp_jg,cp_tjjg,cp_yf,cp_cs,cp_sj,cp_hh,cp_flei,cp_zlei,cp_bz,cp_nr,cp_id,cp_ss,cp_annex from wn_cp where cp_id=" & Int(urlint))
        Dim dr As DataRow
        For i As Integer = 0 To cp_dt.Rows.Count - 1
            dr = cp_dt.Rows(i)
            ' Overwrites cp_jg in place with the result of user_shop_jg, so the markup sees the
            ' computed value and not the stored one.
            dr("cp_jg") = ubb.user_shop_jg(dr("cp_jg"), dr("cp_tj"), dr("cp_vipdz"))
        Next
        pz_cp_dt = ubb.tables("select pz_cn,pz_zhifu from wn_pz")
        ' If no row matched the id, Rows(0) throws here.
        Dim fromFile As Image = Image.FromFile(Server.MapPath(ubb.url & "file_shopimages/" & cp_dt.Rows(0)("cp_image")))
        width = fromFile.Width
        height = fromFile.Height
        ' The longer side is scaled to 330 and the other keeps the ratio. For a 660x440 image,
        ' newwidth is 330 and newheight is 440/660*330 = 220.
        If width > 330 Or height > 330 Then
            If width > height Then
                newwidth = 330
                newheight = fromFile.Height / fromFile.Width * newwidth
            Else
                newheight = 330
                newwidth = fromFile.Width / fromFile.Height * newheight
            End If
            str = "width=" & newwidth & " height=" & newheight
        End If
        ' Releases the image file once its size has been read.
        fromFile.Dispose()
        If cp_dt.Rows(0).Item("cp_annex") <> "" Then
            Try
                shop_text_annex_lable.Text = "<tr><td bgcolor=""#F6F6F6"">"
                ' cp_annex holds entries separated by "‖". Each entry is a name and a value split
                ' by "∷", and an entry with fewer than two parts is skipped.
                For Each s As String In CType(cp_dt.Rows(0).Item("cp_annex").split("‖"), String())
                    Dim annex() As String = s.Split("∷")
                    If annex.Length < 2 Then Continue For
                    shop_text_annex_lable.Text = shop_text_annex_lable.Text & "<div class=""web_shop_text_annex_div""><table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td width=""40%""  align=""right""><strong>" & annex(0) & "：</strong></td><td>&nbsp;&nbsp;&nbsp;" & annex(1) & "</td></tr></table></div>"
                Next
                ' If an exception occurs earlier in the loop, it is caught silently, this closing
                ' row is never added, and the label keeps the partial HTML.
                shop_text_annex_lable.Text = shop_text_annex_lable.Text & "</td></tr><tr><td align=""center""><hr color=""#d3dbe6"" style=""border-bottom-style:inset"" /></td></tr>"
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
