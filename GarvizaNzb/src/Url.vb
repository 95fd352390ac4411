' Builds a query URL by appending each assigned non-empty value as name=value, the first after ?
' and the rest after &. Values are not escaped here.
Option Compare Text

Public Class Url

	Private _Text As String

	Public Sub New(ByVal Address As String)
		_Text = "http://" + Address
	End Sub

	Default Public WriteOnly Property Attribute(ByVal Name As String) As String
		Set(ByVal value As String)
			Static Count As Integer

			If value <> "" Then
				_Text += IIf(Count, "&", "?")
				_Text += Name
				_Text += "="
				_Text += value
				Count += 1
			End If
		End Set
	End Property

	Public ReadOnly Property Text() As String
		Get
			Return _Text
		End Get
	End Property


End Class
