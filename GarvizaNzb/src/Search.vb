' Front end for searching. It holds one instance of each provider, forwards settings to the shared
' fields in Common, and runs a search page by page through the current provider. Because the
' settings live in Common, changing them on one Search affects every instance. Find raises
' Progress after each page and stops on cancel, on reaching Maximum, or when the provider reports
' no more pages.
Option Compare Text

Public Class Search

	Private Providers() As Provider = New Provider() {New Binsearch, New MegaNzb, New Newzleech, New NzbClub, New UsenetSearch, New Yabse, New NntpSearch, New Binaries, New Magnatic, New NzbIndex, New NzbPortal}
	Private _Current As Provider
	Private _Provider As String

	Public Event Progress(ByVal sender As Search, ByVal e As EventArgs)
	Public Event ListCompleted(ByVal sender As Search, ByVal value As List(Of Newsgroup))

	Public Sub New()
		' The first provider in the array is the default until Provider is set.
		_Current = Providers(0)
		_Provider = _Current.Name
	End Sub

	Public Property Provider() As String
		Get
			Provider = _Current.Name
		End Get
		Set(ByVal value As String)
			For Each oProvider As Provider In Providers
				' Option Compare Text makes this match ignore case, so binsearch selects
				' Binsearch. An unknown name throws.
				If oProvider.Name = value Then
					_Current = oProvider
					Exit Property
				End If
			Next
			Throw New Exception("Provider unknown")
		End Set
	End Property

	Public ReadOnly Property Current() As Provider
		Get
			Return _Current
		End Get
	End Property

	Public Property Age() As Integer
		Get
			Age = Common.Age
		End Get
		Set(ByVal value As Integer)
			Common.Age = value
			' Oldest is recomputed here so that ResultList's TooOld check follows the new age.
			Oldest = Today.AddDays(-value)
		End Set
	End Property

	Public Property Newsgroup() As String
		Get
			Newsgroup = Common.Newsgroup
		End Get
		Set(ByVal value As String)
			Common.Newsgroup = value
		End Set
	End Property

	Public Property Maximum() As Integer
		Get
			Return Common.Maximum
		End Get
		Set(ByVal value As Integer)
			If value < 1 Then
				Throw New Exception("Maximum search results must be 1 or larger")
			Else
				Common.Maximum = value
			End If
		End Set
	End Property

	Public Property SizeMB() As Long
		Get
			Return Common.SizeMB
		End Get
		Set(ByVal value As Long)
			' Values beyond the Integer range make CInt throw an OverflowException.
			Common.SizeMB = CInt(value)
		End Set
	End Property

	Public Property SizeMode() As Common.SizeModes
		Get
			Return Common.SizeMode
		End Get
		Set(ByVal value As Common.SizeModes)
			Common.SizeMode = value
		End Set
	End Property

	Public Property Poster() As String
		Get
			Return Common.Poster
		End Get
		Set(ByVal value As String)
			Common.Poster = value
		End Set
	End Property

	Public Property HideExecutables() As Boolean
		Get
			Return Common.HideExecutables
		End Get
		Set(ByVal value As Boolean)
			Common.HideExecutables = value
		End Set
	End Property

	Public Function GetProviderNames() As String()
		Dim Output(Providers.Length - 1) As String

		For i As Integer = 0 To Output.Length - 1
			Output(i) = Providers(i).Name
		Next
		Return Output
	End Function

	Public Function List() As String()
		Dim Output(Current.List.Count - 1) As String

		For i As Integer = 0 To Current.List.Count - 1
			Output(i) = Current.List()(i).Name
		Next
		Return Output
	End Function

	Public Function Find(ByVal Text As String) As ResultList
		' Create new list and eventargs
		Dim CurrentResults As New ResultList
		Dim CurrentEventArgs As New EventArgs(CurrentResults)
		Dim Page As Integer = 1

		' Loop through pages
		Do
			Dim HasMore As Boolean
			' The provider appends this page's rows to CurrentResults. HasMore is False when the
			' page had no result rows or hit TooOld or MaxReached.
			HasMore = Current.Find(Text, Page, CurrentResults)

			' Any new results?
			If CurrentEventArgs.Count > 0 Then
				' Notify
				RaiseEvent Progress(Me, CurrentEventArgs)

				' Evaluate cancel and end search
				If CurrentEventArgs.Cancelled OrElse CurrentResults.Count >= Maximum Then
					Exit Do
				ElseIf HasMore = False Then
					' End if there is nothing more
					Exit Do
				End If
			End If

			' Next page
			Page += 1
		Loop

		' Return the results
		Return CurrentResults
	End Function

End Class
