' Edits the site configuration, saving some settings to the web_config.xml file and the title,
' contact and payment text to the wn_pz table. The flag parrot_shop in red_parrot.xml, compared
' with the text "True", switches shop mode on. In shop mode the page also shows, checks and saves
' the shop fields. Page_Load fills the controls once from both stores. up_ok_Click checks the
' required fields, then writes the XML file first and the database second.
Option Explicit On 
Imports System.Data.OleDb
Imports System.Data
Imports System.Xml
Imports System.Collections.Generic

Partial Public Class b2b_parrot_admin_peizhi_changpin
    Inherits System.Web.UI.Page
  Public ubb As New functionubb
    Protected Sub up_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles up_ok.Click

        ' ts holds the text "True" or "False"; the If further down turns it back into a Boolean.
        Dim ts As String = False

        ' In shop mode four fields are required, and otherwise only pz_newpx is. Each branch sets
        ' ts on its own, so the result of one branch never carries into the other.
        If (ubb.xml_tables("red_parrot.xml", "parrot_shop") = "True") Then

            If (pz_px.Text = "" Or pz_newpx.Text = "" Or pz_kb.Text = "" Or pz_yf.Text = "") Then
                pz_ts.Text = "有必填项未填，请重试"
                ts = False
            Else
                ts = True
            End If

        Else
            If (pz_newpx.Text = "") Then
                pz_ts.Text = "有必填项未填，请重试"
                ts = False
            Else
                ts = True
            End If
        End If

   
        ' The title is required in both modes. This check runs last, so it can turn a passing
        ' result from the branches above into a failure.
        If (pz_bt.Text = "") Then
            pz_ts.Text = "有必填项未填，请重试"
            ts = False
        End If

        If (ts) Then
            Dim dst As DataSet = New DataSet()
            Dim rowd As DataRow
            dst.ReadXml(Server.MapPath(ubb.url & "web_xml/web_config.xml"))
            ' All settings live in the first row of the item table. That row must already exist in
            ' the file.
            rowd = dst.Tables("item").Rows(0)

            rowd("pz_newpx") = pz_newpx.Text
            rowd("pz_newheightpx") = pz_newheightpx.Text
            rowd("pz_newfs") = pz_newfs.SelectedValue
            rowd("pz_pl_sh") = pz_pl_sh.Text
            rowd("pz_upnewstime") = pz_upnewstime.Text
            rowd("pz_news_tbclass") = pz_news_tbclass.Text
            rowd("pz_news_tbclass2") = pz_news_tbclass2.Text
            rowd("pz_news_page_class0") = pz_news_page_class0.Text
            rowd("pz_news_page_class2") = pz_news_page_class2.Text
            rowd("pz_news_page_class3") = pz_news_page_class3.Text

            ' Outside shop mode the shop columns are not touched, so they keep the values read
            ' from the file and are written back unchanged.
            If (ubb.xml_tables("red_parrot.xml", "parrot_shop") = "True") Then


                rowd("pz_px") = pz_px.Text
                rowd("pz_kb") = pz_kb.Text
                rowd("pz_shop_jf") = pz_shop_jf.Text
                rowd("pz_yf") = pz_yf.Text

                Dim value As String = ""
                ' Each selected value gets a leading bar. For example, choosing A and C builds
                ' "|A|C".
                For i As Integer = 0 To pz_payPlatform.Items.Count - 1
                    If (pz_payPlatform.Items(i).Selected) Then
                        value = value & "|" & pz_payPlatform.Items(i).Value
                    End If
                Next

                ' Removing the first character turns "|A|C" into "A|C". If nothing is selected, an
                ' empty string is stored.
                If (value.Length > 0) Then
                    rowd("pz_payPlatform") = value.Remove(0, 1)
                Else
                    rowd("pz_payPlatform") = ""
                End If


                Dim value2 As String = ""
                For i As Integer = 0 To pz_shopshowItem.Items.Count - 1
                    If (pz_shopshowItem.Items(i).Selected) Then
                        value2 = value2 & "|" & pz_shopshowItem.Items(i).Value
                    End If
                Next

                If (value2.Length > 0) Then
                    rowd("pz_shopshowItem") = value2.Remove(0, 1)
                Else
                    rowd("pz_shopshowItem") = ""
                End If


            End If

            ' The XML file is saved before the SQL update runs. If the update then fails, the XML
            ' changes stay written.
            dst.WriteXml(Server.MapPath(ubb.url & "web_xml/web_config.xml"))
            Dim str As String = ""
            str += "pz_cn='" & ubb.nbb(pz_cn.Text) & "',"
            str += "pz_bt='" & ubb.nbb(pz_bt.Text) & "',"
            ' Every value goes through nbb before it is placed inside the quotes. Page_Load
            ' reverses this with fnbb.
            str += "pz_zhifu='" & ubb.nbb(pz_zhifu.Text) & "'"

            ' There is no WHERE clause, so these three columns are set on every row of wn_pz.
            ubb.sql_execute("update wn_pz set " + str)

            pz_ts.Text = "修改成功"
        End If

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This runs on every request, postbacks included, before any control is filled.
        ubb.cms_anquan()
        ' Filling the controls only on the first load keeps the user's edits when the form posts
        ' back.
        If (IsPostBack = False) Then


            Dim dts As New DataTable
            dts = ubb.tables("select pz_cn,pz_zhifu,pz_bt from wn_pz")


            pz_newpx.Text = ubb.xml_tables("web_config.xml", "pz_newpx")
            pz_newheightpx.Text = ubb.xml_tables("web_config.xml", "pz_newheightpx")
            ' The stored value must match one of the items in pz_newfs.
            pz_newfs.SelectedValue = ubb.xml_tables("web_config.xml", "pz_newfs")
            pz_pl_sh.Text = ubb.xml_tables("web_config.xml", "pz_pl_sh")
            pz_upnewstime.Text = ubb.xml_tables("web_config.xml", "pz_upnewstime")
            pz_news_tbclass.Text = ubb.xml_tables("web_config.xml", "pz_news_tbclass")
            pz_news_tbclass2.Text = ubb.xml_tables("web_config.xml", "pz_news_tbclass2")
            pz_news_page_class0.Text = ubb.xml_tables("web_config.xml", "pz_news_page_class0")
            pz_news_page_class2.Text = ubb.xml_tables("web_config.xml", "pz_news_page_class2")
            pz_news_page_class3.Text = ubb.xml_tables("web_config.xml", "pz_news_page_class3")

            If (ubb.xml_tables("red_parrot.xml", "parrot_shop") = "True") Then


                pz_px.Text = ubb.xml_tables("web_config.xml", "pz_px")
                pz_kb.Text = ubb.xml_tables("web_config.xml", "pz_kb")
                pz_shop_jf.Text = ubb.xml_tables("web_config.xml", "pz_shop_jf")
                pz_yf.Text = ubb.xml_tables("web_config.xml", "pz_yf")
                Dim p As String()
                If (ubb.xml_tables("web_config.xml", "pz_payPlatform") <> "") Then
                    ' This splits on the bar that up_ok_Click joined with. FindByValue only finds
                    ' values that are present among the list items, so each stored value needs a
                    ' matching item.
                    p = ubb.xml_tables("web_config.xml", "pz_payPlatform").Split("|"c)
                    For i As Integer = 0 To p.Length - 1
                        pz_payPlatform.Items.FindByValue(p(i)).Selected = True
                    Next
                End If
                If (ubb.xml_tables("web_config.xml", "pz_shopshowItem") <> "") Then
                    p = ubb.xml_tables("web_config.xml", "pz_shopshowItem").Split("|"c)
                    For i As Integer = 0 To p.Length - 1
                        pz_shopshowItem.Items.FindByValue(p(i)).Selected = True
                    Next
                End If
            End If

            ' Needs at least one row in wn_pz. The title, contact and payment text are passed through fnbb
            ' here after nbb on save.
            pz_bt.Text = CStr(ubb.fnbb(CStr(dts.Rows(0)("pz_bt"))))
            pz_cn.Text = CStr(ubb.fnbb(CStr(dts.Rows(0)("pz_cn"))))
            pz_zhifu.Text = CStr(ubb.fnbb(CStr(dts.Rows(0)("pz_zhifu"))))
      

            ' The table is only read while the controls are filled, so it is disposed once that is
            ' done.
            dts.Dispose()
        End If

    End Sub
End Class
