' Formats download values as display text and splits article subject lines into part numbers, file
' numbers, a filename and a posting key. Strings wraps shared formatters and maps NNTP results to
' translated labels. Subject cleans the raw subject once in its constructor, then works out file
' index, filename and posting only on first access to those properties. SeekPosting needs the
' positions that SeekFilename and SeekFileIndex record, so it runs them first when needed. Option
' Compare Text makes the = and Select Case string tests case-insensitive, including the extension
' checks.
Option Compare Text

Public Class Strings

	Public Shared Function DateTime(ByVal Value As Date) As String
		Return Common.Text.DateTime(Value)
	End Function

	Public Shared Function Duration(ByVal Value As Date) As String
		Return Common.Text.Duration(Value)
	End Function

	Public Shared Function Count(ByVal Value As Long) As String
		Return Common.Text.Count(Value)
	End Function

	Public Shared Function Size(ByVal Value As Long) As String
		Return Common.KB(Value).ToString("#,#0 KB")
	End Function

	Public Shared Function Result(ByVal Value As Nntp.Results) As String

		' Static locals are translated on the first call only and then reused by later calls.
		Static DecodeError As String = MyForm.Translate("Decode error")
		Static Downloaded As String = MyForm.Translate("Downloaded")
		Static Rejected As String = MyForm.Translate("Server access rejected")
		Static NotFound As String = MyForm.Translate("Article not found")
		Static LimitExceeded As String = MyForm.Translate("Download limit exceeded")
		Static HostNotFound As String = MyForm.Translate("Host not found")

		Select Case Value

			Case Nntp.Results.None
				Return String.Empty

			Case Nntp.Results.Other
				Return DecodeError

			Case Nntp.Results.Article
				Return Downloaded

			Case _
				Nntp.Results.AccessRestricted, _
				Nntp.Results.AuthOriginalRejected, _
				Nntp.Results.AuthSimpleRejected, _
				Nntp.Results.Closed, _
				Nntp.Results.Closing, _
				Nntp.Results.ConnectionFailure1, _
				Nntp.Results.ConnectionFailure2, _
				Nntp.Results.NotConnected, _
				Nntp.Results.NotConnected, _
				Nntp.Results.ServiceDiscontinued
				Return Rejected

			Case Nntp.Results.ArticleNotFound, Nntp.Results.BadArticleNumber
				Return NotFound

			Case Nntp.Results.DownloadLimitExceeded
				Return LimitExceeded

			Case Nntp.Results.HostNotFound
				Return HostNotFound

			' Results without a label of their own show as the enum member name.
			Case Else
				Return Value.ToString

		End Select

	End Function

	Public Shared Function Progress(Received As Long, Total As Long) As String

		Static Zero As String = "000%"
		Static Full As String = "100%"

		' Zero doubles as a format string: "%" scales by 100 and "000" pads to three digits, so
		' Received 1 of Total 4 gives 0.25 and "025%"; Total of zero or less returns the literal
		' "000%".
		If Total > 0 Then
			If Received > Total Then
				Return Full
			Else
				Return CSng(Received / Total).ToString(Zero)
			End If
		Else
			Return Zero
		End If

	End Function

	Public Shared Folder As String = MyForm.Translate("Folder")

	''' <summary>
	''' Array positions run from Disabled at 0 to Highest at 5.
	''' </summary>
	Public Shared Priority As String() = { _
		MyForm.Translate("Disabled"), _
		MyForm.Translate("Lowest"), _
		MyForm.Translate("Low"), _
		MyForm.Translate("Normal"), _
		MyForm.Translate("High"), _
		MyForm.Translate("Highest") _
	}

End Class

Public Class Subject

	Private _Text As String

	Private _PartIndex As Integer
	Private _PartCount As Integer

	Private _FileIndex As Integer
	Private _FileCount As Integer
	Private _Filename As String
	Private _Posting As String

	''' <summary>
	''' Zero means not found; SeekPosting reads both after the Seek methods have run.
	''' </summary>
	Private FilenameStart As Integer
	Private FileIndexPos As Integer

	Public Sub New(ByVal Text As String)

		Dim p As Integer = Text.LastIndexOf("/")
		' Reads the counter around the last "/", e.g. "(3/10)" gives part 3 of 10; ParseIndexCount
		' sets both fields to at least 1 even when this fails.
		If ParseIndexCount(Text, p - 1, p + 1, _PartIndex, _PartCount) Then

			' Drops the part counter from its "(" onward, but only when a counter was parsed.
			p = Text.LastIndexOf("(")
			If p > 0 Then
				Text = Text.Substring(0, p)
			End If

		End If

		Text = Replace(Text, "yenc", String.Empty, , , CompareMethod.Text)
		Text = Text.Replace("=?ISO-8859-1?Q?", String.Empty).Replace("?= ", String.Empty)

		' Decodes "=XX" hex escapes in uppercase hex, e.g. "=41" becomes Chr(65); an escape that
		' is cut off at the end of the text is left alone.
		Dim i As Integer = -1
		Do

			i = Text.IndexOf("=", i + 1)
			If i = -1 OrElse i > Text.Length - 3 Then
				Exit Do
			End If

			Dim s = Text.Substring(i, 3)

			Dim a As Integer = "0123456789ABCDEF".IndexOf(s.Substring(1, 1))
			If a > -1 Then

				Dim b As Integer = "0123456789ABCDEF".IndexOf(s.Substring(2, 1))
				If b > -1 Then

					' Replaces every copy of this escape at once, so later copies are not found
					' again.
					Text = Text.Replace(s, Chr(a * 16 + b))

				End If

			End If

		Loop

		' Collapses any run of spaces to one.
		Text = ReplaceAll(Text.Trim, "  ", " ")
		_Text = Text

	End Sub

	''' <summary>
	''' Only the text is restored; PartIndex and PartCount stay 0, and the other values are derived
	''' from the text when first read.
	''' </summary>
	Public Sub New(ByVal fr As Common.FileReader)

		_Text = fr.ReadString

	End Sub

	Public ReadOnly Property Text() As String
		Get
			Return _Text
		End Get
	End Property

	Public ReadOnly Property PartIndex() As Integer
		Get
			Return _PartIndex
		End Get
	End Property

	Public ReadOnly Property PartCount() As Integer
		Get
			Return _PartCount
		End Get
	End Property

	Public ReadOnly Property FileIndex() As Integer
		Get
			' SeekFileIndex always leaves both values at 1 or more, so it runs at most once.
			If _FileIndex = 0 Then SeekFileIndex()
			Return _FileIndex
		End Get
	End Property

	Public ReadOnly Property FileCount() As Integer
		Get
			If _FileCount = 0 Then SeekFileIndex()
			Return _FileCount
		End Get
	End Property

	Public ReadOnly Property Filename() As String
		Get
			If _Filename Is Nothing Then SeekFilename()
			Return _Filename
		End Get
	End Property

	Public ReadOnly Property Posting() As String
		Get
			If _Posting Is Nothing Then SeekPosting()
			Return _Posting
		End Get
	End Property

	''' <summary>
	''' Tries "/" separators first, then "of", then "|", from left to right, and takes the first
	''' with digits on both sides; otherwise it uses 1 of 1.
	''' </summary>
	Private Sub SeekFileIndex()

		Dim p As Integer = -1
		Do

			p = Text.IndexOf("/", p + 1)
			If p < 0 Then
				Exit Do
			ElseIf ParseIndexCount(Text, p - 1, p + 1, _FileIndex, _FileCount) Then
				FileIndexPos = p
				Exit Sub
			End If

		Loop

		p = -1
		Do

			p = Text.IndexOf("of", p + 1)
			If p < 0 Then
				Exit Do
			ElseIf ParseIndexCount(Text, p - 1, p + 2, _FileIndex, _FileCount) Then
				FileIndexPos = p
				Exit Sub
			End If

		Loop

		p = -1
		Do

			p = Text.IndexOf("|", p + 1)
			If p < 0 Then
				Exit Do
			ElseIf ParseIndexCount(Text, p - 1, p + 1, _FileIndex, _FileCount) Then
				FileIndexPos = p
				Exit Sub
			End If

		Loop

		_FileIndex = 1
		_FileCount = 1

	End Sub

	Private Sub SeekFilename()

		' Walks dots from right to left until one looks like the end of a filename; a dot before
		' index 2 ends the search with an empty filename.
		Dim Start As Integer = Text.Length
		Do

			Start = Text.LastIndexOf(".", Start - 1)
			If Start < 2 Then

				_Filename = String.Empty
				Exit Sub

			End If

			' Set for each dot: without an initializer they would keep the last dot's values.
			Dim bOk As Boolean = False
			Dim bQuote As Boolean = False

			Dim e As Integer
			Dim c As Char

			e = Start + 5
			If Text.Length <= e Then
				e = Text.Length - 1
			End If

			Dim a As Integer = Start + 1
			Do While a <= e

				c = Text.Chars(a)

				If Char.IsDigit(c) Then
				ElseIf Char.IsLetter(c) Then
					bOk = True
				ElseIf CStr(c) = """" Then
					bQuote = True
					Exit Do
				Else
					Exit Do
				End If

				a += 1

			Loop

			' Accepts extensions of one to four letters or digits; domain-like endings send the
			' search to the next dot to the left.
			If (a - Start > 1) And (a - Start < 6) Then

				Select Case Text.Substring(Start + 1, a - Start - 1)
					Case "com" : GoTo NextDot
					Case "net" : GoTo NextDot
					Case "org" : GoTo NextDot
					Case "edu" : GoTo NextDot
					Case "de" : GoTo NextDot
					Case "yenc" : GoTo NextDot
				End Select

				' Walks left to the start of the name, stopping at a space unless a quote closed
				' the extension, or at a control character or one of the listed codes.
				Dim i As Integer = Start - 1
				Do While i >= 0

					c = Text.Chars(i)

					If bOk = False Then
						bOk = Char.IsLetter(c)
					End If

					If Not bQuote And CStr(c) = " " Then
						Exit Do
					End If

					Select Case Asc(c)

						Case 0 To 31, 34, 60, 62, 124, 42, 47, 58, 63, 92
							Exit Do

					End Select

					i -= 1

				Loop
				i += 1

				e = a - i
				' Needs a letter somewhere, a non-empty name before the dot and fewer than 260
				' characters; otherwise the next dot to the left is tried.
				If bOk = True AndAlso Start - i > 0 AndAlso e < 260 Then

					FilenameStart = i
					_Filename = Text.Substring(i, e)
					Exit Sub

				End If

			End If

NextDot:
		Loop

	End Sub

	''' <summary>
	''' Replaces the file index with "#" and ends before the filename, e.g. "Set 03/12 file.rar"
	''' gives "Set #/12", so files of the same post share one key.
	''' </summary>
	Private Sub SeekPosting()

		If _Filename Is Nothing Then
			SeekFilename()
		End If

		Dim i As Integer
		If FilenameStart > 0 Then
			i = FilenameStart - 1
		Else
			i = Text.Length
		End If

		If _FileIndex = 0 Then
			SeekFileIndex()
		End If

		Dim nHead As Boolean

		' With no file index, or one found after the filename start, the posting is all text
		' before the filename.
		If FileIndexPos = 0 OrElse FileIndexPos > i Then

			_Posting = Text.Substring(0, i)
			Exit Sub

		Else

			' Moves back over the index digits; spaces before them are kept with the suffix
			' through FileIndexPos.
			Dim p As Integer = FileIndexPos - 1
			Do While p >= 0

				Select Case Text.Chars(p)

					Case " "c
						If nHead Then
							Exit Do
						Else
							FileIndexPos -= 1
						End If

					Case "0"c To "9"c
						nHead = True

					Case Else
						Exit Do

				End Select

				p -= 1

			Loop

			_Posting = Text.Substring(0, p + 1) & "#" & Text.Substring(FileIndexPos, i - FileIndexPos)

		End If

	End Sub

	''' <summary>
	''' Reads digits to the left of xl, from right to left, as Index, and digits from xr onward as
	''' Count, skipping spaces before the first digit; e.g. "12/34" gives 12 and 34. Returns True
	''' only when both sides had digits.
	''' </summary>
	Private Function ParseIndexCount(ByVal s As String, ByVal xl As Integer, ByVal xr As Integer, ByRef Index As Integer, ByRef Count As Integer) As Boolean

		Index = 0
		Count = 0

		Dim bL As Boolean
		Dim bR As Boolean

		Dim i As Integer = 1
		For p As Integer = xl To 0 Step -1

			Dim c As Char = s.Chars(p)
			Select Case c

				Case " "c
					If bL Then
						Exit For
					End If

				Case "0"c To "9"c
					bL = True

					' Ten digits or more are no counter, and would overflow.
					If i > 100000000 Then bL = False : Index = 0 : Exit For
					Index += Val(c) * i
					i *= 10

				Case Else
					Exit For

			End Select

		Next

		For p As Integer = xr To s.Length - 1

			Dim c As Char = s.Chars(p)
			Select Case c

				Case " "c
					If bR Then
						Exit For
					End If

				Case "0"c To "9"c
					bR = True

					If Count > 99999999 Then bR = False : Count = 0 : Exit For
					Count *= 10
					Count += Val(c)

				Case Else
					Exit For

			End Select

		Next

		' Both outputs end at 1 or more even when parsing fails, which the callers rely on.
		If Index < 1 Then Index = 1
		If Count < 1 Then Count = 1

		Return (bL And bR)

	End Function

	''' <summary>
	''' Repeats the replacement until the length stops changing, so replacements that create new
	''' matches are also handled.
	''' </summary>
	Private Function ReplaceAll(ByVal Text As String, ByVal Old As String, ByVal [New] As String) As String

		Dim i As Integer
		Do
			i = Text.Length
			Text = Text.Replace(Old, [New])
		Loop Until Text.Length = i

		Return Text

	End Function

End Class
