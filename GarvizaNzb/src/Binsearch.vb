' Searches a Usenet indexing site by scraping its HTML. List reads the group names from the site's
' groups page once and caches them. Find builds one results-page query from the search settings in
' Common, turns each checkbox row into a Result and adds it to the caller's ResultList. Download
' fetches the nzb for a row's Id, and Find's return value tells Search.Find whether to request the
' next page.
Option Compare Text

Imports Garviza.Common

Public Class Binsearch
	Inherits Provider

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Binsearch"
		End Get
	End Property

	Public Overrides ReadOnly Property Capability() As Provider.Capabilities
		Get
			Return Capabilities.SearchNewsgroup Or Capabilities.SearchSize Or Capabilities.ListNewsgroup Or Capabilities.ListPoster
		End Get
	End Property

	Friend Overrides Function List() As List(Of Newsgroup)
		' Static list
		Static rc As New List(Of Newsgroup)

		' The list is kept in a Static local, so the page is fetched only while the list is still
		' empty. A failed download gives an empty string and no links, so the fetch is tried again
		' on the next call.
		If rc.Count = 0 Then
			' Initialize
			Dim Html As String = GetHtml("http://www.binsearch.info/groups.php", System.Text.Encoding.UTF8)
			Dim xmlP As New XmlParser(Html)

			' Enumerate
			Do While xmlP.Read
				If xmlP.Name = "a" AndAlso xmlP.Attributes("href").StartsWith("/browse.php?bg") Then
					rc.Add(New Newsgroup(xmlP.Text))
				End If
			Loop
		End If

		Return rc
	End Function

	''' <summary>
	''' The checkbox name of a row is its Id; the download posts it as "name=on".
	''' </summary>
	Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As ResultList) As Boolean
		Dim Cont As Boolean

		' Example: text "foo bar", group alt.binaries.x, minimum 100 MB, age 30, page 2 gives
		' index.php?q=foo%20bar&adv_age=30&adv_g=alt.binaries.x&minsize=100&page=2
		Dim u As New Url("www.binsearch.info/index.php")
		u("q") = Uri.EscapeDataString(Text.Trim())
		u("adv_age") = Common.Age.ToString()
		u("adv_g") = Common.Newsgroup
		If Common.SizeMB > 0 Then
			If Common.SizeMode = SizeModes.Minimum Then
				u("minsize") = Common.SizeMB.ToString()
			Else
				u("maxsize") = Common.SizeMB.ToString()
			End If
		End If
		u("page") = Page.ToString()

		Dim Html As String = GetHtml(u.Text, System.Text.Encoding.UTF8)
		Dim xmlP As New XmlParser(Html)

		' <td class="total">11</td>
		' <tr><td><input type="checkbox" name="1001"></td><td><span class="s">Subject</span></td>
		'     <td>700 MB</td><td><a href="...">Poster</a></td><td>alt.binaries.x</td><td>3.5 d</td></tr>
		Do While xmlP.Read
			Try
				Select Case xmlP.Name
					Case "td"
						If xmlP.Attributes("class") = "total" Then
							' This is the total row count the site reports, and EventArgs.Count
							' uses it to estimate progress.
							Results._RemoteCount = CInt(Val(xmlP.Text))
						End If
					Case "input"
						If xmlP.Attributes("type") = "checkbox" AndAlso IsNumeric(xmlP.Attributes("name")) Then
							Dim c As New Result(Me)
							c._Id = xmlP.Attributes("name") + "=on"
							' The cells after the checkbox are read in a fixed order: subject
							' span, size, poster link, group, then age. If one is missing the
							' parser throws, and the Catch drops the rest of that row.
							xmlP.Goto("span")
							c.SetSubject(xmlP.Text)
							xmlP.Goto("td")
							c.SetSize(xmlP.Text)
							xmlP.Goto("a")
							c._Poster = xmlP.Text
							xmlP.Goto("td")
							c.SetNewsgroup(xmlP.Text)
							xmlP.Goto("td")
							c.SetDateByAge(xmlP.Text)

							' MaxReached and TooOld end the page at once with False. Added, Exists
							' and Suppressed mark that the page had rows, so paging goes on.
							Select Case Results.Add(c)
								Case ResultList.AddInfo.MaxReached, ResultList.AddInfo.TooOld
									Return False
								Case Else
									Cont = True
							End Select
						End If
				End Select
			Catch
			End Try
		Loop

		Return Cont
	End Function

	Friend Overrides Function Download(ByVal Id As String) As String
		' For example, Id 1001=on gives a query ending in ?action=nzb&1001=on.
		Dim Url As String = "http://www.binsearch.info/?action=nzb&" + Id
		Return GetHtml(Url, System.Text.Encoding.Default)
	End Function

End Class
