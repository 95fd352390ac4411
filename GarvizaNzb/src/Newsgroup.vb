''' <summary>
''' Holds a newsgroup's name and number, fixed at construction and read-only afterwards;
''' Binsearch.List builds each one from a group link's text.
''' </summary>
Public Class Newsgroup

	Private _Name As String
	Private _Number As Integer

	Public Sub New(ByVal Name As String)
		_Name = Name
	End Sub

	''' <summary>
	''' The one-argument constructor leaves Number at 0.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal Number As Integer)
		_Name = Name
		_Number = Number
	End Sub

	Public ReadOnly Property Name() As String
		Get
			Return _Name
		End Get
	End Property

	Public ReadOnly Property Number() As Integer
		Get
			Return _Number
		End Get
	End Property

End Class
