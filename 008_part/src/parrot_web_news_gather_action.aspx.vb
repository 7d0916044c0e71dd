Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Web

Partial Class parrot_web_news_gather_action
	Inherits System.Web.UI.Page

	Public ubb As New functionubb
	''' <summary>
	''' Loads the gather rule whose id comes from the query string. Val turns a non-numeric id into
	''' 0. Every step below reads only Rows(0), so a missing rule makes the page fail before any
	''' fetching.
	''' </summary>
	Dim gather_table As DataTable = ubb.tables("select * from wn_new_caiji where new_caiji_id=" & Val(ubb.query_string("id")))
	Dim words_string As String
	Dim xml_pz_tb As New DataSet

	Dim dr As DataRow
	Dim sql_commandtext As String

	''' <summary>
	''' Fetches the page synchronously, because the third argument of open is False. The raw
	''' response bytes are decoded with bytestobstr. Any failure returns an empty string instead of
	''' raising an exception.
	''' </summary>
	Public Function getpage(ByVal url, ByVal charset)
		Try
			Dim Submit
			Submit = CreateObject("msxml2.xmlhttp")
			With Submit
				.open("get", url, False)
				.send()
				getpage = bytestobstr(.responsebody, charset)
			End With
			Submit = Nothing
		Catch ex As Exception
			getpage = ""
		End Try
	End Function

	''' <summary>
	''' Writes the bytes into a binary ADODB stream (type 1, read/write mode 3). It then rewinds to
	''' position 0 and switches to text (type 2), so that setting charset makes readtext decode from
	''' the start. Returns "" on failure.
	''' </summary>
	Public Function bytestobstr(ByVal body As Object, ByVal charset As String)
		Try
			Dim objstream
			objstream = CreateObject("adodb.stream")
			With objstream
				.type = 1
				.mode = 3
				.open()
				.write(body)
				.position = 0
				.type = 2
				.charset = charset
				bytestobstr = .readtext
				.close()
			End With
			objstream = Nothing
		Catch ex As Exception
			bytestobstr = ""
		End Try
	End Function

	Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		' Stores the start time in pz_gatheraction while the gather runs. It is set back to 'True'
		' after the loop.
		ubb.sql_execute("update wn_pz set pz_gatheraction='" & Now & "'")
		Dim i As Integer
		Dim PageSource As String = getpage(gather_table.Rows(0)("new_caiji_newtablesurl"), gather_table.Rows(0)("new_caiji_charset"))
		Dim RegexObj As Match, Matchs As Object
		' The start and end markers are used as regex patterns. The lazy group takes the shortest
		' span between them. With no match, Groups(1) is empty and no links are found.
		RegexObj = Regex.Match(PageSource, gather_table.Rows(0)("new_caiji_newtablestop") & "([\s\S]*?)" & gather_table.Rows(0)("new_caiji_newtablesfoot"), RegexOptions.IgnoreCase)
		' The configured link pattern sits between href=" and the closing quote, so it must match
		' the whole quoted address.
		Matchs = Regex.Matches(RegexObj.Groups(1).Value, "href=""" & gather_table.Rows(0)("new_caiji_newtexturl") & """", RegexOptions.IgnoreCase)
		i = 0
		' The index n = count-1-j walks the links from last to first. For example, five matches
		' are handled in the order 4, 3, 2, 1, 0.
		For j = 0 To Matchs.count - 1
			Dim n As Integer
			n = Matchs.count - 1
			n = n - j
			Try
				Dim url As String
				url = Regex.Replace(Matchs.item(n).value, "href=", "", RegexOptions.IgnoreCase).Replace(ControlChars.Quote, "")
				' A link that lacks the site base gets it prefixed. "/x.html" becomes base &
				' "/x.html", while "x.html" becomes base & "/" & "x.html".
				If Not url.Contains(gather_table.Rows(0)("new_caiji_com")) Then
					If url.IndexOf("/") = 0 Then
						url = gather_table.Rows(0)("new_caiji_com") & url
					Else
						url = gather_table.Rows(0)("new_caiji_com") & "/" & url
					End If
				End If

				Dim gpage As String = getpage(url, gather_table.Rows(0)("new_caiji_charset"))
				Dim titles As String
				titles = ubb.LoseHtml(Regex.Match(gpage, gather_table.Rows(0)("new_caiji_newbttop") & "([\s\S]*?)" & gather_table.Rows(0)("new_caiji_newbtfoot"), RegexOptions.IgnoreCase).Groups(1).Value)
				' Keeps the title as it was before word replacement, so the duplicate check below
				' catches an article under either form.
				Dim nrbt As String = titles


				' new_caiji_newscreate chooses where the global list applies. "Title" applies it
				' to titles, "Text" to bodies, "Ever" to both, and "False" to neither. Pairs are
				' "old,new" separated by "|", and old is a regex pattern. A pair without a comma
				' throws, and the catch skips that link.
				If gather_table.Rows(0)("new_caiji_newscreate") <> "False" Then
					words_string = ubb.tables("select top 1 pz_gatherreplace from wn_pz").rows(0).item("pz_gatherreplace")
					If words_string <> "" Then
						Dim words_string_array() As String = words_string.Split("|")

						If gather_table.Rows(0)("new_caiji_newscreate") = "Title" Or gather_table.Rows(0)("new_caiji_newscreate") = "Ever" Then
							For k = 0 To words_string_array.Length - 1
								Dim tlewords_string_array() As String = words_string_array(k).Split(",")
								If titles.Contains(tlewords_string_array(0)) Then
									titles = Regex.Replace(titles, tlewords_string_array(0), tlewords_string_array(1), RegexOptions.IgnoreCase)
								End If
							Next
						End If
					End If
				End If


				' Skips the article if a stored row already has the replaced title or the original
				' title.
				If ubb.scalar("select count(*) from wn_new where new_bt='" & titles.Replace("'", "''") & "'") = 0 And ubb.scalar("select count(*) from wn_new where new_bt='" & nrbt.Replace("'", "''") & "'") = 0 Then
					Dim NrPageSource As String
					NrPageSource = Regex.Match(gpage, gather_table.Rows(0)("new_caiji_newnrtop") & "([\s\S]*?)" & gather_table.Rows(0)("new_caiji_newnrfoot"), RegexOptions.IgnoreCase).Groups(1).Value
					Dim nrold_array() As String
					' Each non-empty pattern in the "|" list is replaced with the one
					' new_caiji_newnrnew value.
					nrold_array = gather_table.Rows(0)("new_caiji_newnrold").Split("|")
					For j1 = 0 To nrold_array.Length - 1
						If nrold_array(j1) <> "" Then
							NrPageSource = Regex.Replace(NrPageSource, nrold_array(j1), gather_table.Rows(0)("new_caiji_newnrnew"), RegexOptions.IgnoreCase)
						End If
					Next


					If gather_table.Rows(0)("new_caiji_newnrdelete") <> "" Then
						Dim nrold_array2() As String
						' Only the text after the first "|" is used. It is a comma-separated list
						' of patterns deleted from the body. Without a "|", index 1 throws and the
						' link is skipped.
						nrold_array2 = gather_table.Rows(0)("new_caiji_newnrdelete").Split("|")
						For j2 = 0 To nrold_array2(1).Split(",").Length - 1
							NrPageSource = Regex.Replace(NrPageSource, nrold_array2(1).Split(",")(j2), "", RegexOptions.IgnoreCase)
						Next
					End If


					If gather_table.Rows(0)("new_caiji_newscreate") <> "False" Then
						words_string = ubb.tables("select top 1 pz_gatherreplace from wn_pz").rows(0).item("pz_gatherreplace")
						If words_string <> "" Then
							Dim words_string_array() As String = words_string.Split("|")

							If gather_table.Rows(0)("new_caiji_newscreate") = "Text" Or gather_table.Rows(0)("new_caiji_newscreate") = "Ever" Then
								For k = 0 To words_string_array.Length - 1
									Dim cntwords_string_array() As String = words_string_array(k).Split(",")
									If NrPageSource.Contains(cntwords_string_array(0)) Then
										NrPageSource = Regex.Replace(NrPageSource, cntwords_string_array(0), cntwords_string_array(1), RegexOptions.IgnoreCase)
									End If
								Next
							End If
						End If
					End If



					' Inserts only when both title and body are non-empty. The title also fills
					' the keywords and description columns. The counter i stops the loop after ten
					' inserts per request.
					If titles <> "" And NrPageSource <> "" Then
						NrPageSource = gather_table.Rows(0)("new_caiji_addstringtop") & NrPageSource & gather_table.Rows(0)("new_caiji_addstringfoot")
						ubb.sql_execute("insert into wn_new(new_Author,new_url,new_bt,new_flei,new_pl,new_nr,new_verify,new_paihang,new_keywords,new_description)values('" & gather_table.Rows(0)("new_caiji_Author") & "','False','" & ubb.nbb(titles) & "','" & gather_table.Rows(0)("new_caiji_flei") & "','" & gather_table.Rows(0)("new_caiji_pl") & "','" & ubb.nbb(NrPageSource) & "','" & gather_table.Rows(0)("new_caiji_verify") & "','" & gather_table.Rows(0)("new_caiji_paihang") & "','" & ubb.nbb(titles) & "','" & ubb.nbb(titles) & "')")
						i = i + 1
						If i >= 10 Then
							Exit For
						End If
					End If
				End If
			Catch ex As Exception

			End Try
		Next
		sql_commandtext = "update wn_new_caiji set new_caiji_shijian='" & Now & "' where new_caiji_id=" & Val(ubb.query_string("id"))
		' Joins the second update to the first with a ▓ character, so both statements go to a
		' single sql_execute call.
		sql_commandtext = sql_commandtext & "▓update wn_pz set pz_gatheraction='True'"
		ubb.sql_execute(sql_commandtext)
		caiji_img.ImageUrl = ubb.url() & "web_aspx/web_aspx_inages/img-20.gif"
		caiji_ts.Text = "数据采集完成"
	End Sub


End Class
