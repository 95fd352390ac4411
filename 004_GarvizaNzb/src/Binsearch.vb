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
			Return CType(29, Provider.Capabilities)
		End Get
	End Property

	''' <summary>
	''' Cached in a static, and fetched only while empty, so a failed fetch is tried again on the
	''' next call.
	''' </summary>
	Friend Overrides Function List() As List(Of Newsgroup)
		' Static list
		Static rc As New List(Of Newsgroup)

		If rc.Count = 0 Then
			' Initialize
			Dim Html As String = GetHtml("http://www.binsearch.info/groups.php", System.Text.Encoding.UTF8)
			Dim xmlP As New XmlParser(Html)

			' Enumerate
			Do While xmlP.Read
				' Only group browse links are taken, and the link text is used as the newsgroup
				' name.
				If xmlP.Name = "a" AndAlso xmlP.Attributes("href").StartsWith("/browse.php?bg") Then
					Dim n As New Newsgroup(xmlP.Text)
					rc.Add(n)
				End If
			Loop
		End If

		Return rc
	End Function

	Friend Overrides Function Download(ByVal Id As String) As String
		' The id is appended to the query string unchanged.
		Dim Url As String = "http://www.binsearch.info/?action=nzb&" + Id
		Return GetHtml(Url, System.Text.Encoding.Default)
	End Function

End Class
