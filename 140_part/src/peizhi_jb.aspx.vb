Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class b2b_parrot_admin_peizhi_jb
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper instance used by both handlers for config-file access, database calls and the
    ''' text conversion applied to each field.
    ''' </summary>
    Public ubb As New functionubb
    ''' <summary>
    ''' Saves the form: the XML-held settings go back into web_config.xml, then the replace text and
    ''' QQ app fields go to the wn_pz table, and a success message is shown after both writes.
    ''' </summary>
    Protected Sub up_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles up_ok.Click
        Dim ds As New System.Data.DataSet
        ds.ReadXml(Server.MapPath(ubb.url & "web_xml/web_config.xml"))
        Dim dr As DataRow
        ' Only the first row of the "item" table is edited, but the whole DataSet, including any
        ' other rows, is written back to the same mapped path at the end.
        dr = ds.Tables("item").Rows(0)
        dr("pz_name") = ubb.xml_ubb(pz_name.Text)
        dr("pz_Slogan") = ubb.xml_ubb(pz_Slogan.Text)
        dr("pz_Keywords") = ubb.xml_ubb(pz_Keywords.Text)
        dr("pz_Description") = ubb.xml_ubb(pz_Description.Text)
        dr("pz_logo") = ubb.xml_ubb(pz_logo.Text)
        dr("pz_ly_lei") = ubb.xml_ubb(pz_ly_lei.Text)
        ' Fields behind a flag in red_parrot.xml are written only when the flag reads exactly
        ' "True"; otherwise their stored values stay as they are in the file.
        If ubb.xml_tables("red_parrot.xml", "parrot_qqkefu") = "True" Then
            dr("pz_bb") = ubb.xml_ubb(pz_bb.Text)
            dr("pz_QQ") = ubb.xml_ubb(pz_qq.Text)
            dr("pz_WW") = ubb.xml_ubb(pz_ww.Text)
        End If
        ' Page_Load fills the mail fields whatever this flag says, but they are saved only when it
        ' reads "True".
        If ubb.xml_tables("red_parrot.xml", "parrot_email") = "True" Then
            dr("pz_mailserver") = ubb.xml_ubb(pz_mailserver.Text)
            dr("pz_mailuser") = ubb.xml_ubb(pz_mailuser.Text)
            dr("pz_mailmima") = ubb.xml_ubb(pz_mailmima.Text)
            dr("pz_mailurl") = ubb.xml_ubb(pz_mailurl.Text)
            dr("pz_mailonlinetalk") = ubb.xml_ubb(pz_mailonlinetalk.Text)
            dr("pz_Customer_auto") = ubb.xml_ubb(pz_Customer_auto.Text)

        End If
        ds.WriteXml(Server.MapPath(ubb.url & "web_xml/web_config.xml"))

        ' The statement has no WHERE clause, so it sets these three columns on every row of wn_pz;
        ' single quotes in the replace text become ’ before being placed inside the quoted
        ' literal.
        ubb.sql_execute("update wn_pz set pz_replace ='" & pz_replace.Text.Replace("'", "’") & "',pz_qqappid='" & ubb.nbb(pz_qqappid.Text) & "',pz_qqappkey='" & ubb.nbb(pz_qqappkey.Text) & "'")
        pz_ts.Text = "修改成功"
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, and because Load fires before control events
        ' it runs before up_ok_Click.
        ubb.cms_anquan()
        ' Fields are filled only on first display, so values a user posts back are not overwritten
        ' before the save handler reads them.
        If IsPostBack = False Then
            Dim dt As New DataTable
            dt = ubb.tables("select pz_replace,pz_qqappid,pz_qqappkey from wn_pz")
            pz_name.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_name"))
            pz_Slogan.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_Slogan"))
            pz_Keywords.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_Keywords"))
            pz_Description.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_Description"))
            pz_logo.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_logo"))
            pz_ly_lei.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_ly_lei"))
            If ubb.xml_tables("red_parrot.xml", "parrot_qqkefu") = "True" Then
                pz_bb.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_bb"))
                pz_qq.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_QQ"))
                pz_ww.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_WW"))
            End If
            pz_mailserver.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_mailserver"))
            pz_mailuser.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_mailuser"))
            pz_mailmima.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_mailmima"))
            pz_mailurl.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_mailurl"))
            pz_mailonlinetalk.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_mailonlinetalk"))
            pz_Customer_auto.Text = ubb.xml_fbb(ubb.xml_tables("web_config.xml", "pz_Customer_auto"))
            ' Only the first row of wn_pz is shown, and Rows(0) throws if the query returns no
            ' rows.
            pz_replace.Text = ubb.fnbb(dt.Rows(0).Item("pz_replace"))
            pz_qqappid.Text = dt.Rows(0).Item("pz_qqappid")
            pz_qqappkey.Text = dt.Rows(0).Item("pz_qqappkey")
            dt.Dispose()
        End If
    End Sub
End Class
