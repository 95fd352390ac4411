' Holds the search settings shared by every provider and every Search instance, plus one lazily
' created WebClient that GetHtml reuses for all downloads.
Option Compare Text

Imports System.Net

Public Module Common

	' File
	Public Enum SizeModes As Byte
		Minimum
		Maximum
		Larger = Minimum
		Smaller = Maximum
	End Enum

	' Search
	Friend Age As Integer = 30
	''' <summary>
	''' Oldest is kept at Age days before today, and the Search.Age setter updates both together.
	''' </summary>
	Friend Oldest As Date = Today.AddDays(-30)
	Friend Maximum As Integer = 100
	Friend SizeMode As SizeModes
	Friend SizeMB As Integer
	Friend Newsgroup As String
	Friend Poster As String
	Friend HideExecutables As Boolean

	' Download
	Private WebClient As WebClient

	Friend Function GetHtml(ByVal Url As String, ByVal Encoding As System.Text.Encoding) As String
		' Initialize webclient if needed
		If WebClient Is Nothing Then
			WebClient = New WebClient
			If Environment.UserDomainName = "corp" Then
				Dim Proxy As New WebProxy("webproxy.corp.example:8080")
				' The proxy takes the signed-in user's own credentials.
				Proxy.UseDefaultCredentials = True
				WebClient.Proxy = Proxy
			End If
		End If

		' Download
		Try
			' The client is shared, so the encoding is set again on each call. Any failure returns
			' an empty string instead of throwing.
			WebClient.Encoding = Encoding
			Return WebClient.DownloadString(Url)
		Catch
			Return String.Empty
		End Try
	End Function

End Module
