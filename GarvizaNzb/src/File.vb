' Parses nzb XML into a list of items, each with its subject, poster, date, groups and segments.
' Parse walks the tags in order and keeps the item opened by the last file tag as the one that
' group and segment tags add to. That item enters the list only when its closing tag is reached,
' after its segments are sorted by number. The Bytes totals sum the segment sizes.
Option Compare Text

Imports Garviza.Common

Public Class File

	Private _Items As New List(Of Item)

	Public Sub New(ByVal Xml As String)
		Parse(Xml)
	End Sub

	Public ReadOnly Property Items() As List(Of Item)
		Get
			Return _Items
		End Get
	End Property

	Public ReadOnly Property Bytes() As Long
		Get
			For Each i As Item In _Items
				' The property name acts as its return variable, so the sum starts at 0 and is
				' returned when the loop ends.
				Bytes += i.Bytes
			Next
		End Get
	End Property

	Private Sub Parse(ByVal Xml As String)
		Dim i As Item
		Dim Nzb As New XmlParser(Xml)

		' Parse nzb
		Do While Nzb.Read
			Try
				Select Case Nzb.Name

					Case "file"
						' Add new file
						Dim Subject As String = Nzb.Attributes("subject")
						Dim Poster As String = Nzb.Attributes("poster")
						Dim [Date] As Date = ParseDate(Nzb.Attributes("date"))
						' A new file tag replaces the current item, so an item never closed by
						' /file is not added.
						i = New Item(Subject, Poster, [Date])

					Case "group"
						' Add newsgroup
						i.Newsgroups.Add(Nzb.Text)

					Case "segment"
						' Add segment
						Dim Number As Integer = CInt(Nzb.Attributes("number"))
						Dim Bytes As Single = CSng(Nzb.Attributes("bytes"))
						' Segment ids are stored in angle brackets, so the text part1of5 becomes
						' <part1of5>.
						Dim Id As String = "<" + Nzb.Text + ">"
						i.Segments.Add(New Item.Segment(Number, Bytes, Id))

					Case "/file"
						' Sort segments
						i.Segments.Sort(AddressOf SegmentSorting)
						_Items.Add(i)

				End Select
			Catch
			End Try
		Loop
	End Sub

	Private Function ParseDate(ByVal s As String) As Date
		Try
			' Convert the seconds to date
			ParseDate = New Date(1970, 1, 1).AddSeconds(CDbl(s))
		Catch
			Dim d As Date
			Date.TryParse(s, d)
			Return d
		End Try
	End Function

	Private Function SegmentSorting(ByVal a As Item.Segment, ByVal b As Item.Segment) As Integer
		Return a.Number.CompareTo(b.Number)
	End Function

	Public Class Item

		Private _Date As Date
		Private _Poster As String
		Private _Subject As String
		Private _Newsgroups As New List(Of String)
		Private _Segments As New List(Of Item.Segment)

		Public Sub New(ByVal Subject As String, ByVal Poster As String, ByVal [Date] As Date)
			_Date = [Date]
			_Poster = Poster
			_Subject = Subject
		End Sub

		Public ReadOnly Property [Date]() As Date
			Get
				Return _Date
			End Get
		End Property

		Public ReadOnly Property Poster() As String
			Get
				Return _Poster
			End Get
		End Property

		Public ReadOnly Property Subject() As String
			Get
				Return _Subject
			End Get
		End Property

		Public ReadOnly Property Newsgroups() As List(Of String)
			Get
				Return _Newsgroups
			End Get
		End Property

		Public ReadOnly Property Segments() As List(Of Item.Segment)
			Get
				Return _Segments
			End Get
		End Property

		Public ReadOnly Property Bytes() As Long
			Get
				For Each s As Item.Segment In _Segments
					' Each segment's Single size is converted to Long before it is added.
					Bytes += CLng(s.Bytes)
				Next
			End Get
		End Property

		Public Class Segment

			Private _Number As Integer
			Private _Bytes As Single
			Private _Id As String

			Public Sub New(ByVal Number As Integer, ByVal Bytes As Single, ByVal Id As String)
				_Number = Number
				_Bytes = Bytes
				_Id = Id
			End Sub

			Public ReadOnly Property Number() As Integer
				Get
					Return _Number
				End Get
			End Property

			Public ReadOnly Property Bytes() As Single
				Get
					Return _Bytes
				End Get
			End Property

			Public ReadOnly Property Id() As String
				Get
					Return _Id
				End Get
			End Property

		End Class

	End Class

End Class
