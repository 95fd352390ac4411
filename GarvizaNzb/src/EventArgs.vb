''' <summary>
''' Carries a search's running ResultList to Progress handlers and gives an expected total for
''' progress. A handler can call Cancel, and Search.Find reads the flag after the event.
''' </summary>
Public Class EventArgs

	Private _Results As ResultList
	Friend Cancelled As Boolean

	Public Sub New(ByVal Results As ResultList)
		_Results = Results
	End Sub

	Public ReadOnly Property Index() As Integer
		Get
			Return Results.Count
		End Get
	End Property

	Public ReadOnly Property Count() As Integer
		Get
			Dim Total As Integer

			' Get total count
			If Results.RemoteCount = 0 OrElse Maximum < Results.RemoteCount Then
				Total = Maximum
			Else
				Total = Results.RemoteCount
			End If

			' Check actual count
			If Total < Results.Count Then
				Total = Results.Count
			End If

			' Return total count
			Return Total
		End Get
	End Property

	Public ReadOnly Property Results() As ResultList
		Get
			Return _Results
		End Get
	End Property

	Public Sub Cancel()
		Cancelled = True
	End Sub

End Class
