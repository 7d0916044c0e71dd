Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Web.Profile
Imports System.Data

Public Class parrot_admin_peizhi_css_index1_1
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Each control below maps to one column of the settings row, by the key names used in
    ''' Page_Load and up_nav_ok_Click; a control added here must be added to both methods with the
    ''' same key, or it will either never be filled or never be saved.
    ''' </summary>
    Protected WithEvents nav_width As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_height As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_bgimages As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_margin_left As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_margin_right As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_margin_top As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_margin_bottom As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_padding_left As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_padding_right As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_padding_top As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_padding_bottom As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_background_color As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itemwidth As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_textsize As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_text As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_texts As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nev_itemtextalign As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents nav_itemmargin_left As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itemmargin_right As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itemmargin_top As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itemmargin_bottom As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itempadding_left As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itempadding_right As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itempadding_top As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itempadding_bottom As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itembgimg As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The repeat and position dropdowns are filled by assigning Text, which selects the list item
    ''' with that value, so stored values have to match the items defined in the markup.
    ''' </summary>
    Protected WithEvents nav_itembgimg_repeat As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents nav_itembgimg_position_a As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents nav_itembgimg_position_b As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents nav_itembgimgs As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nav_itembgimgs_repeat As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents nav_itembgimgs_position_a As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents nav_itembgimgs_position_b As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents navs_text As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents navs_background_color As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents navs_border_bottom_color As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents navs_border_bottom_opacity As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents navs_hover_text As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents navs_background_colors As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents navs_border_bottom_colors As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up_nav_ok As Global.System.Web.UI.WebControls.Button
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Shared helper instance that supplies the settings reader xml_tables, the base path url used
    ''' when saving, and cms_anquan.
    ''' </summary>
    Public ubb As New functionubb

    ''' <summary>
    ''' Casts the context profile to DefaultProfile; DirectCast throws InvalidCastException if the
    ''' configured profile is of another type.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As DefaultProfile
        Get
            Return DirectCast(Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Rewrites the settings file from the current control values; it requires the file to hold an
    ''' "item" table with at least one row and a column for every key assigned below, otherwise
    ''' Rows(0) or the column indexer throws and nothing is written.
    ''' </summary>
    Protected Sub up_nav_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_nav_ok.Click
        Dim aa As New DataSet
        ' The save path is built from ubb.url and Server.MapPath, while Page_Load reads only by
        ' file name through xml_tables, so both must resolve to the same file for edits to show up
        ' after a save.
        aa.ReadXml(Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        Dim item As DataRow
        ' Only the first row is edited; any other rows, tables or columns in the DataSet are
        ' written back unchanged.
        item = aa.Tables("item").Rows(0)
        item("css_nav_width") = nav_width.Text
        item("css_nav_itemwidth") = nav_itemwidth.Text
        item("css_nav_height") = nav_height.Text
        item("css_nav_margin_left") = nav_margin_left.Text
        item("css_nav_margin_right") = nav_margin_right.Text
        item("css_nav_margin_top") = nav_margin_top.Text
        item("css_nav_margin_bottom") = nav_margin_bottom.Text
        item("css_nav_padding_left") = nav_padding_left.Text
        item("css_nav_padding_right") = nav_padding_right.Text
        item("css_nav_padding_top") = nav_padding_top.Text
        item("css_nav_padding_bottom") = nav_padding_bottom.Text
        ' The key keeps the "nev" spelling of the control name; renaming either side breaks the
        ' round trip.
        item("css_nev_itemtextalign") = nev_itemtextalign.Text
        item("css_nav_textsize") = nav_textsize.Text
        item("css_nav_text") = nav_text.Text
        item("css_nav_texts") = nav_texts.Text
        item("css_nav_bgimages") = nav_bgimages.Text

        ' The item background keys have no "css_" prefix, unlike the rest, and Page_Load reads
        ' them under the same names.
        item("nav_itembgimg") = nav_itembgimg.Text
        item("nav_itembgimg_background_repeat") = nav_itembgimg_repeat.Text
        ' Joins the two dropdowns with one space, e.g. "left" and "top" become "left top", which
        ' Page_Load later splits back on the space.
        item("nav_itembgimg_background_position") = nav_itembgimg_position_a.Text & " " & nav_itembgimg_position_b.Text
        item("nav_itembgimgs") = nav_itembgimgs.Text
        item("nav_itembgimgs_background_repeat") = nav_itembgimgs_repeat.Text
        item("nav_itembgimgs_background_position") = nav_itembgimgs_position_a.Text & " " & nav_itembgimgs_position_b.Text

        item("css_nav_itempadding_left") = nav_itempadding_left.Text
        item("css_nav_itempadding_right") = nav_itempadding_right.Text
        item("css_nav_itempadding_top") = nav_itempadding_top.Text
        item("css_nav_itempadding_bottom") = nav_itempadding_bottom.Text

        item("css_nav_itemmargin_left") = nav_itemmargin_left.Text
        item("css_nav_itemmargin_right") = nav_itemmargin_right.Text
        item("css_nav_itemmargin_top") = nav_itemmargin_top.Text
        item("css_nav_itemmargin_bottom") = nav_itemmargin_bottom.Text
        item("css_nav_background_color") = nav_background_color.Text

        item("css_navs_text") = navs_text.Text
        item("css_navs_hover_text") = navs_hover_text.Text
        item("css_navs_background_color") = navs_background_color.Text
        item("css_navs_background_colors") = navs_background_colors.Text
        item("css_navs_border_bottom_color") = navs_border_bottom_color.Text
        item("css_navs_border_bottom_colors") = navs_border_bottom_colors.Text
        item("css_navs_border_bottom_opacity") = navs_border_bottom_opacity.Text


        ' WriteXml overwrites the whole file with the in-memory DataSet, so concurrent saves from
        ' two admin sessions leave only the last one's values.
        aa.WriteXml(Server.MapPath(ubb.url & "web_xml/web_css.xml"))
        ' The success text replaces the button caption and is only reached when the read and write
        ' above complete without throwing.
        up_nav_ok.Text = "修改成功"
    End Sub

    ''' <summary>
    ''' ASP.NET calls this before any postback event handler, so cms_anquan below runs ahead of
    ''' every save.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ubb.cms_anquan()

        ' Filling controls only on the first request matters because Load runs before the click
        ' handler; reloading here on postback would overwrite the user's edits with the stored
        ' values before they are saved.
        If IsPostBack = False Then
            nav_width.Text = ubb.xml_tables("web_css.xml", "css_nav_width")
            nav_itemwidth.Text = ubb.xml_tables("web_css.xml", "css_nav_itemwidth")
            nav_height.Text = ubb.xml_tables("web_css.xml", "css_nav_height")
            nav_margin_left.Text = ubb.xml_tables("web_css.xml", "css_nav_margin_left")
            nav_margin_right.Text = ubb.xml_tables("web_css.xml", "css_nav_margin_right")
            nav_margin_top.Text = ubb.xml_tables("web_css.xml", "css_nav_margin_top")
            nav_margin_bottom.Text = ubb.xml_tables("web_css.xml", "css_nav_margin_bottom")
            nav_padding_left.Text = ubb.xml_tables("web_css.xml", "css_nav_padding_left")
            nav_padding_right.Text = ubb.xml_tables("web_css.xml", "css_nav_padding_right")
            nav_padding_top.Text = ubb.xml_tables("web_css.xml", "css_nav_padding_top")
            nav_padding_bottom.Text = ubb.xml_tables("web_css.xml", "css_nav_padding_bottom")
            nev_itemtextalign.Text = ubb.xml_tables("web_css.xml", "css_nev_itemtextalign")
            nav_textsize.Text = ubb.xml_tables("web_css.xml", "css_nav_textsize")
            nav_text.Text = ubb.xml_tables("web_css.xml", "css_nav_text")
            nav_texts.Text = ubb.xml_tables("web_css.xml", "css_nav_texts")
            nav_bgimages.Text = ubb.xml_tables("web_css.xml", "css_nav_bgimages")

            nav_itembgimg.Text = ubb.xml_tables("web_css.xml", "nav_itembgimg")
            nav_itembgimg_repeat.Text = ubb.xml_tables("web_css.xml", "nav_itembgimg_background_repeat")
            ' Splits the stored position on spaces; with "left top" this gives two parts and
            ' selects "left" and "top".
            Dim aaa() As String
            aaa = ubb.xml_tables("web_css.xml", "nav_itembgimg_background_position").Split(" "c)
            ' With fewer than two parts, e.g. an empty stored value giving one empty part, both
            ' dropdowns keep their markup default; parts beyond the second are ignored.
            If aaa.Length > 1 Then
                nav_itembgimg_position_a.Text = aaa(0)
                nav_itembgimg_position_b.Text = aaa(1)
            End If
            nav_itembgimgs.Text = ubb.xml_tables("web_css.xml", "nav_itembgimgs")
            nav_itembgimgs_repeat.Text = ubb.xml_tables("web_css.xml", "nav_itembgimgs_background_repeat")
            ' Same split-and-guard logic as above, applied to the alternate item background
            ' position.
            Dim aaaa() As String
            aaaa = ubb.xml_tables("web_css.xml", "nav_itembgimgs_background_position").Split(" "c)
            If aaaa.Length > 1 Then
                nav_itembgimgs_position_a.Text = aaaa(0)
                nav_itembgimgs_position_b.Text = aaaa(1)
            End If


            ' The item padding and margin fields use the "css_nav_item" keys that up_nav_ok_Click
            ' writes back.
            nav_itempadding_left.Text = ubb.xml_tables("web_css.xml", "css_nav_itempadding_left")
            nav_itempadding_right.Text = ubb.xml_tables("web_css.xml", "css_nav_itempadding_right")
            nav_itempadding_top.Text = ubb.xml_tables("web_css.xml", "css_nav_itempadding_top")
            nav_itempadding_bottom.Text = ubb.xml_tables("web_css.xml", "css_nav_itempadding_bottom")
            nav_itemmargin_left.Text = ubb.xml_tables("web_css.xml", "css_nav_itemmargin_left")
            nav_itemmargin_right.Text = ubb.xml_tables("web_css.xml", "css_nav_itemmargin_right")
            nav_itemmargin_top.Text = ubb.xml_tables("web_css.xml", "css_nav_itemmargin_top")
            nav_itemmargin_bottom.Text = ubb.xml_tables("web_css.xml", "css_nav_itemmargin_bottom")
            nav_background_color.Text = ubb.xml_tables("web_css.xml", "css_nav_background_color")
            ' The "navs" keys below hold the plain and hover colour pairs; each plural key (e.g.
            ' css_navs_background_colors) is a separate value edited by its own TextBox.
            navs_text.Text = ubb.xml_tables("web_css.xml", "css_navs_text")
            navs_hover_text.Text = ubb.xml_tables("web_css.xml", "css_navs_hover_text")
            navs_background_color.Text = ubb.xml_tables("web_css.xml", "css_navs_background_color")
            navs_background_colors.Text = ubb.xml_tables("web_css.xml", "css_navs_background_colors")
            navs_border_bottom_color.Text = ubb.xml_tables("web_css.xml", "css_navs_border_bottom_color")
            navs_border_bottom_colors.Text = ubb.xml_tables("web_css.xml", "css_navs_border_bottom_colors")
            navs_border_bottom_opacity.Text = ubb.xml_tables("web_css.xml", "css_navs_border_bottom_opacity")
        End If

    End Sub

End Class
