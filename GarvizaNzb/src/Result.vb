Option Compare Text

Public Class Result

	' Members
	Friend _Id As String
	Friend _Newsgroup As String
	Friend _Subject As String
	Friend _Poster As String
	Friend _Date As Date
	Friend _Bytes As Long
	Private _Provider As Provider

	' Constructor
	Public Sub New(ByVal Provider As Provider)
		_Provider = Provider
	End Sub

	' Properties
	Public ReadOnly Property Provider() As Provider
		Get
			Return _Provider
		End Get
	End Property

	Public ReadOnly Property Newsgroup() As String
		Get
			Return _Newsgroup
		End Get
	End Property

	Public ReadOnly Property Subject() As String
		Get
			Return _Subject
		End Get
	End Property

	Public ReadOnly Property Poster() As String
		Get
			Return _Poster
		End Get
	End Property

	Public ReadOnly Property [Date]() As Date
		Get
			Return _Date
		End Get
	End Property

	Public ReadOnly Property Bytes() As Long
		Get
			Return _Bytes
		End Get
	End Property

	' Methods
	''' <summary>
	''' Downloads the nzb-file
	''' </summary>
	''' <remarks>Returns either a file or Nothing</remarks>
	Public Function Download() As File
		' The provider returns an empty string when the download fails.
		Dim Xml As String = Provider.Download(_Id)

		If Xml = "" Then
			Return Nothing
		Else
			Return New File(Xml)
		End If
	End Function

	''' <summary>
	''' String.Replace is case sensitive, so only these two spellings are removed. One pass of the
	''' space collapse leaves "   " as "  ".
	''' </summary>
	Friend Sub SetSubject(ByVal Text As String)
		' Strip "yenc"
		Text = Text.Replace("yEnc", "").Replace("yenc", "")
		Text = Text.Replace("  ", " ")

		' Trim blanks and nonsense
		Static c() As Char = New Char() {" "c, "-"c}
		Text = Text.Trim(c)

		' Set
		_Subject = Text
	End Sub

	''' <summary>
	''' Val reads the leading number. "3.5 h" gives 3.5 hours ago and "12 uren" gives 12 hours ago.
	''' Any other suffix counts as days.
	''' </summary>
	Friend Sub SetDateByAge(ByVal Text As String)
		Dim Amount As Single = CSng(Val(Text))

		If Text.EndsWith("h", StringComparison.OrdinalIgnoreCase) OrElse Text.EndsWith("uren", StringComparison.OrdinalIgnoreCase) Then
			_Date = Now.AddHours(-Amount)
		Else
			_Date = Now.AddDays(-Amount)
		End If
	End Sub

	''' <summary>
	''' The fraction is kept while scaling. "700 MB" gives 734003200 bytes and "1.4 GB"
	''' gives 1503238554. K is tested first, so any K in the text wins.
	''' </summary>
	Friend Sub SetSize(ByVal Text As String)
		Dim Size As Double = Val(Text)

		If Text.IndexOf("K", StringComparison.OrdinalIgnoreCase) >= 0 Then
			Size *= 1024
		ElseIf Text.IndexOf("M", StringComparison.OrdinalIgnoreCase) >= 0 Then
			Size *= 1024 * 1024
		ElseIf Text.IndexOf("G", StringComparison.OrdinalIgnoreCase) >= 0 Then
			Size *= 1024 * 1024 * 1024
		End If
		_Bytes = CLng(Size)
	End Sub

	''' <summary>
	''' A newsgroup set for the search overrides the parsed one. Otherwise the short "a.b." prefix
	''' is expanded.
	''' </summary>
	Friend Sub SetNewsgroup(ByVal s As String)
		If Common.Newsgroup = "" Then
			_Newsgroup = s.Replace("a.b.", "alt.binaries.")
		Else
			_Newsgroup = Common.Newsgroup
		End If
	End Sub

End Class
