''' <summary>
''' A forgiving reader of HTML and XML tags. Each Read moves to the next tag (closing tags come as
''' "/name"); comments, declarations and the insides of script and style are passed over. Names
''' and attribute keys are case-insensitive, and a missing attribute reads as "".
''' </summary>
Public Class XmlParser

    Private _Html As String
    Private _Position As Integer
    Private _Name As String = ""
    Private _Text As String
    Private _Attributes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal Html As String)
        If Html Is Nothing Then Html = ""
        _Html = Html
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property Attributes(ByVal Name As String) As String
        Get
            Dim Value As String = Nothing
            If _Attributes.TryGetValue(Name, Value) Then Return Value
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The decoded, trimmed text after the tag. When only blanks stand before the next tag and that
    ''' tag opens an element, the text after it is taken, so "&lt;input/&gt; &lt;label&gt;x" gives "x".
    ''' </summary>
    Public ReadOnly Property Text() As String
        Get
            If _Text Is Nothing Then
                Dim p As Integer = _Position
                Do
                    Dim e As Integer = NextTag(p)
                    _Text = System.Net.WebUtility.HtmlDecode(_Html.Substring(p, e - p)).Trim()
                    If _Text <> "" OrElse e >= _Html.Length OrElse _Html(e + 1) = "/"c Then Exit Do
                    Dim n As String = Nothing
                    p = ParseTag(e, n, Nothing)
                Loop
            End If
            Return _Text
        End Get
    End Property

    Public Function Read() As Boolean
        _Name = ""
        _Text = Nothing
        _Attributes.Clear()

        Dim Start As Integer = NextTag(_Position)
        If Start >= _Html.Length Then
            _Position = _Html.Length
            _Text = ""
            Return False
        End If

        _Position = ParseTag(Start, _Name, _Attributes)

        ' Script and style hold no tags to read
        If (_Name = "script" OrElse _Name = "style") AndAlso Not _Html(_Position - 2) = "/"c Then
            Dim e As Integer = _Html.IndexOf("</" & _Name, _Position, StringComparison.OrdinalIgnoreCase)
            If e < 0 Then e = _Html.Length
            _Position = e
            _Text = ""
        End If
        Return True
    End Function

    Public Function Read(ByVal Count As Integer) As Boolean
        For i As Integer = 1 To Count
            If Not Read() Then Return False
        Next
        Return True
    End Function

    Public Function [Goto](ByVal TagName As String) As Boolean
        Do While Read()
            If String.Equals(_Name, TagName, StringComparison.OrdinalIgnoreCase) Then Return True
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Index of the next "&lt;" that opens a tag, passing over comments, declarations and
    ''' processing instructions; the length of the text when there is none.
    ''' </summary>
    Private Function NextTag(ByVal p As Integer) As Integer
        Do
            Dim Start As Integer = _Html.IndexOf("<"c, p)
            If Start < 0 OrElse Start + 1 >= _Html.Length Then Return _Html.Length

            Dim c As Char = _Html(Start + 1)
            If Char.IsLetter(c) OrElse (c = "/"c AndAlso Start + 2 < _Html.Length AndAlso Char.IsLetter(_Html(Start + 2))) Then
                Return Start
            ElseIf c = "!"c OrElse c = "?"c Then
                Dim Close As String = ">"
                If String.CompareOrdinal(_Html, Start, "<!--", 0, 4) = 0 Then
                    Close = "-->"
                ElseIf String.CompareOrdinal(_Html, Start, "<![CDATA[", 0, 9) = 0 Then
                    Close = "]]>"
                End If
                Dim e As Integer = _Html.IndexOf(Close, Start + 2, StringComparison.Ordinal)
                If e < 0 Then Return _Html.Length
                p = e + Close.Length
            Else
                ' A stray "<" in the text
                p = Start + 1
            End If
        Loop
    End Function

    ''' <summary>
    ''' Reads the tag starting at Start; returns the index just after its "&gt;".
    ''' </summary>
    Private Function ParseTag(ByVal Start As Integer, ByRef TagName As String, ByVal Attributes As Dictionary(Of String, String)) As Integer
        Dim Length As Integer = _Html.Length
        Dim p As Integer = Start + 1
        Dim q As Integer = p

        If p < Length AndAlso _Html(p) = "/"c Then p += 1
        Do While p < Length AndAlso Not Char.IsWhiteSpace(_Html(p)) AndAlso _Html(p) <> ">"c AndAlso _Html(p) <> "/"c
            p += 1
        Loop
        TagName = _Html.Substring(q, p - q).ToLowerInvariant()

        Do While p < Length
            Dim c As Char = _Html(p)
            If c = ">"c Then
                Return p + 1
            ElseIf Char.IsWhiteSpace(c) OrElse c = "/"c Then
                p += 1
            Else
                ' Attribute name
                q = p
                Do While p < Length AndAlso Not Char.IsWhiteSpace(_Html(p)) AndAlso _Html(p) <> "="c AndAlso _Html(p) <> ">"c AndAlso _Html(p) <> "/"c
                    p += 1
                Loop
                Dim Key As String = _Html.Substring(q, p - q)
                Dim Value As String = ""

                Dim r As Integer = p
                Do While r < Length AndAlso Char.IsWhiteSpace(_Html(r))
                    r += 1
                Loop
                If r < Length AndAlso _Html(r) = "="c Then
                    p = r + 1
                    Do While p < Length AndAlso Char.IsWhiteSpace(_Html(p))
                        p += 1
                    Loop
                    If p < Length AndAlso (_Html(p) = """"c OrElse _Html(p) = "'"c) Then
                        Dim e As Integer = _Html.IndexOf(_Html(p), p + 1)
                        If e < 0 Then e = Length
                        Value = _Html.Substring(p + 1, e - p - 1)
                        p = Math.Min(e + 1, Length)
                    Else
                        q = p
                        Do While p < Length AndAlso Not Char.IsWhiteSpace(_Html(p)) AndAlso _Html(p) <> ">"c
                            p += 1
                        Loop
                        Value = _Html.Substring(q, p - q)
                    End If
                End If

                If Attributes IsNot Nothing AndAlso Key <> "" AndAlso Not Attributes.ContainsKey(Key) Then
                    Attributes.Add(Key, System.Net.WebUtility.HtmlDecode(Value))
                End If
            End If
        Loop
        Return Length
    End Function

End Class
