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
			Return CType(5, Provider.Capabilities)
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
			Dim Html As String = GetHtml("http://www.meganzb.com/groups.php", System.Text.Encoding.Default)
			Dim xmlP As New XmlParser(Html)

			' Enumerate
			Do While xmlP.Read
				' Only styled links to browse.php?g= are taken, and their text is used as the
				' newsgroup name.
				If xmlP.Name = "a" AndAlso xmlP.Attributes("style") <> "" AndAlso xmlP.Attributes("href").StartsWith("browse.php?g=") Then
					Dim n As New Newsgroup(xmlP.Text)
					rc.Add(n)
				End If
			Loop
		End If

		Return rc
	End Function

	Friend Overrides Function Download(ByVal Id As String) As String
		' The id is used as a parameter name with the value "cid".
		Dim Url As String = "http://www.meganzb.com/nzb.php?" + Id + "=cid"
		Return GetHtml(Url, System.Text.Encoding.Default)
	End Function

End Class
