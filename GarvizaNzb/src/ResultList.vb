''' <summary>
''' Collects search results keyed by Id, so a row seen again on a later page is kept only once, and
''' records the total the site reports. Add applies its checks in a fixed order and returns the one
''' that decided.
''' </summary>
Public Class ResultList

	Friend _RemoteCount As Integer
	Private Items As New Dictionary(Of String, Result)

	Public ReadOnly Property Count() As Integer
		Get
			Count = Items.Count
		End Get
	End Property

	Public ReadOnly Property RemoteCount() As Integer
		Get
			RemoteCount = _RemoteCount
		End Get
	End Property

	Public Function Add(ByVal Result As Result) As AddInfo
		' Too old?
		If Result.Date < Oldest Then
			Return AddInfo.TooOld
		End If

		' Max reached?
		If Items.Count = Maximum Then
			Return AddInfo.MaxReached
		End If

		' Exists?
		If Items.ContainsKey(Result._Id) Then
			Return AddInfo.Exists
		End If

		' Executable?
		If HideExecutables AndAlso IsExecutable(Result.Subject) Then
			Return AddInfo.Suppressed
		End If

		' Add
		Items.Add(Result._Id, Result)
		Return AddInfo.Added
	End Function

	Public Function GetEnumerator() As Dictionary(Of String, Result).ValueCollection.Enumerator
		Return Items.Values.GetEnumerator
	End Function

	Private Function IsExecutable(ByVal Subject As String) As Boolean
		If Subject.IndexOf(".exe") < 0 AndAlso Subject.IndexOf(".scr") < 0 AndAlso Subject.IndexOf(".bat") < 0 AndAlso Subject.IndexOf(".pif") < 0 Then
			Return False
		Else
			Return True
		End If
	End Function

	Public Enum AddInfo
		Added
		TooOld
		Suppressed
		MaxReached
		Exists
	End Enum

End Class
