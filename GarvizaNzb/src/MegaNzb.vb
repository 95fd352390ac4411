' Scrapes a second Usenet search site the same way as Binsearch. List caches the group names from
' its groups page, Find requests one result page per call and builds a Result from each nzb link
' and the cells after it, and Download rebuilds the link from the Id. No poster is read, and Age
' is not sent to the site, so the age limit works only through ResultList's TooOld check.
Option Compare Text

Imports Garviza.Common

Public Class MegaNzb
	Inherits Provider

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MegaNzb"
		End Get
	End Property

	Public Overrides ReadOnly Property Capability() As Provider.Capabilities
		Get
			Return Capabilities.SearchNewsgroup Or Capabilities.SearchSize
		End Get
	End Property

	Friend Overrides Function List() As List(Of Newsgroup)
		' Static list
		Static rc As New List(Of Newsgroup)

		If rc.Count = 0 Then
			' Initialize
			Dim Html As String = GetHtml("http://www.meganzb.com/groups.php", System.Text.Encoding.Default)
			Dim xmlP As New XmlParser(Html)

			' Enumerate
			Do While xmlP.Read
				' Only group links that have a non-empty style attribute are taken.
				If xmlP.Name = "a" AndAlso xmlP.Attributes("style") <> "" AndAlso xmlP.Attributes("href").StartsWith("browse.php?g=") Then
					rc.Add(New Newsgroup(xmlP.Text))
				End If
			Loop
		End If

		Return rc
	End Function

	''' <summary>
	''' The Id is the parameter name of the row's nzb.php link ("nzb.php?Id=cid").
	''' </summary>
	Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As ResultList) As Boolean
		Dim Cont As Boolean

		' Example: text "foo", group alt.binaries.x, maximum 100 MB, page 1 gives
		' search.php?q=foo&group=alt.binaries.x&maxsize=100&p=1
		Dim u As New Url("www.meganzb.com/search.php")
		u("q") = Uri.EscapeDataString(Text.Trim())
		u("group") = Common.Newsgroup
		If Common.SizeMB > 0 Then
			If Common.SizeMode = SizeModes.Minimum Then
				u("minsize") = Common.SizeMB.ToString()
			Else
				u("maxsize") = Common.SizeMB.ToString()
			End If
		End If
		u("p") = Page.ToString()

		Dim Html As String = GetHtml(u.Text, System.Text.Encoding.Default)
		Dim xmlP As New XmlParser(Html)

		' <tr class="result"><td><a href="nzb.php?1001=cid">Subject</a></td><td>alt.binaries.x</td>
		'     <td>700 MB</td><td>3.5 d</td></tr>
		Do While xmlP.Read
			Try
				If xmlP.Name = "a" AndAlso xmlP.Attributes("href").StartsWith("nzb.php?") Then
					Dim c As New Result(Me)
					' Substring(8) drops the eight characters of nzb.php?, so nzb.php?1001=cid
					' gives 1001. Download then appends =cid again.
					c._Id = xmlP.Attributes("href").Substring(8).Replace("=cid", "")
					c.SetSubject(xmlP.Text)
					xmlP.Goto("td")
					c.SetNewsgroup(xmlP.Text)
					xmlP.Goto("td")
					c.SetSize(xmlP.Text)
					xmlP.Goto("td")
					c.SetDateByAge(xmlP.Text)

					' MaxReached or TooOld stops the page at once, while every other outcome lets
					' paging continue.
					Select Case Results.Add(c)
						Case ResultList.AddInfo.MaxReached, ResultList.AddInfo.TooOld
							Return False
						Case Else
							Cont = True
					End Select
				End If
			Catch
			End Try
		Loop

		Return Cont
	End Function

	Friend Overrides Function Download(ByVal Id As String) As String
		Dim Url As String = "http://www.meganzb.com/nzb.php?" + Id + "=cid"
		Return GetHtml(Url, System.Text.Encoding.Default)
	End Function

End Class
