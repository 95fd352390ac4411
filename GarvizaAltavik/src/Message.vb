Imports System.Globalization

''' <summary>
''' A news article as lines (one character per byte, as Nntp delivers them): its headers and its
''' bodies. Decoding splits the body into text bodies and the attachments found in it, yEnc
''' (single and multi-part, with CRC check) or UUencode.
''' </summary>
Public Class Message

    Public Enum Formats
        Text
        yEnc
        UUencode
        Bommanews
    End Enum

    ''' <summary>
    ''' Filled by the constructor before Decode runs, because Decode reads Headers.Subject to
    ''' recognise later parts of a UUencoded post.
    ''' </summary>
    Public Headers As New HeaderList
    Public Bodies As New List(Of BodyItem)
    ''' <summary>
    ''' Part and Parts stay 1 for plain text; a =ybegin line sets them for yEnc, and the Subject
    ''' sets them for UUencode.
    ''' </summary>
    Public Part As Integer = 1
    Public Parts As Integer = 1
    ''' <summary>
    ''' Set from the first =ybegin size; when still zero after decoding, it becomes the sum of all
    ''' body sizes.
    ''' </summary>
    Public Size As Long
    Public Chunksize As Long
    Public Format As Formats = Formats.Text

    ''' <summary>
    ''' The body lines only; the header block and its blank separator line are cut off in the
    ''' constructor.
    ''' </summary>
    Private Lines As New List(Of String)

    ''' <summary>
    ''' Used by BodyItem.ToFile to turn text back into bytes, one byte per character, matching how
    ''' the lines were delivered.
    ''' </summary>
    Private Shared ReadOnly Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)

    ''' <summary>
    ''' Takes a whole article, only its head (HEAD) or only its body (BODY), and decodes it.
    ''' </summary>
    Public Sub New(ByVal Lines As List(Of String))
        Dim i As Integer = 0
        ' A body-only article (BODY) has no header-shaped first line, so every line is kept as
        ' body and the header list stays empty.
        If Lines.Count > 0 AndAlso IsHeader(Lines(0)) Then
            Do While i < Lines.Count AndAlso Lines(i) <> String.Empty
                Dim line As String = Lines(i)
                ' Folded header lines, those starting with a space or tab, are joined onto the
                ' previous header with a single space; a folded line before any header falls
                ' through and is dropped, since it only gets added when it has a colon.
                If (line.StartsWith(" ") OrElse line.StartsWith(ControlChars.Tab)) AndAlso Headers.Items.Count > 0 Then
                    Dim last As Integer = Headers.Items.Count - 1
                    Headers.Items(last) = New KeyValuePair(Of String, String)(Headers.Items(last).Key, Headers.Items(last).Value & " " & line.Trim)
                Else
                    Dim p As Integer = line.IndexOf(":"c)
                    ' A line whose colon is missing or first is skipped, so duplicate header names
                    ' are all kept in order.
                    If p > 0 Then Headers.Items.Add(New KeyValuePair(Of String, String)(line.Substring(0, p), line.Substring(p + 1).Trim))
                End If
                i += 1
            Loop
            ' Skips the blank line between head and body; when the article is only a head, i
            ' passes the end and Lines stays empty.
            i += 1
        End If
        If i < Lines.Count Then Me.Lines = Lines.GetRange(i, Lines.Count - i)
        Decode()
    End Sub

    Private Shared Function IsHeader(ByVal Line As String) As Boolean
        Dim p As Integer = Line.IndexOf(":"c)
        ' A header name needs at least one character before the colon, and every one must be
        ' printable ASCII without spaces; "From: x" passes, " x: y" and "begin 644 a:b" do not.
        If p <= 0 Then Return False
        For Each c As Char In Line.Substring(0, p)
            If c <= " "c OrElse AscW(c) > 126 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Splits the body lines into Bodies again: text runs, yEnc blocks and UUencode blocks. A
    ''' later part of a UUencoded post holds only data lines; they become one unnamed body.
    ''' </summary>
    Public Sub Decode()
        ' Decode can run again, so previous bodies are dropped first; text lines gathered between
        ' blocks are flushed through AddText before each block.
        Bodies.Clear()
        Dim text As New List(Of String)
        Dim i As Integer = 0
        Do While i < Lines.Count
            Dim line As String = Lines(i)
            If line.StartsWith("=ybegin ") Then
                AddText(text)
                i = DecodeYenc(i)
            ElseIf IsUUBegin(line) Then
                AddText(text)
                ' The name is everything after the space that follows the octal mode, so for
                ' "begin 644 my file.bin" it is "my file.bin".
                i = DecodeUU(i, line.Substring(line.IndexOf(" "c, 6) + 1))
            Else
                text.Add(line)
                i += 1
            End If
        Loop

        ' A later part, with no begin line, gives only raw data lines; when they look like UU
        ' data, they replace Lines and are decoded from the first line with no name.
        If Format <> Formats.yEnc AndAlso Bodies.Count = 0 AndAlso Headers.Subject IsNot Nothing AndAlso Headers.Subject.PartIndex > 1 AndAlso IsUUData(text) Then
            ' A middle or last part of a UUencoded post.
            Lines.Clear()
            Lines.AddRange(text)
            text.Clear()
            DecodeUU(-1, String.Empty)
        End If
        AddText(text)

        ' For UUencode the part numbers come only from the Subject, unlike yEnc where the =ybegin
        ' line sets them.
        If Format = Formats.UUencode AndAlso Headers.Subject IsNot Nothing Then
            Part = Headers.Subject.PartIndex
            Parts = Headers.Subject.PartCount
        End If
        If Size = 0 Then
            For Each body As BodyItem In Bodies
                Size += body.Size
            Next
        End If
    End Sub

    Private Sub AddText(ByVal Text As List(Of String))
        For Each line As String In Text
            If line.Trim <> String.Empty Then
                ' A copy is stored because the caller's list is cleared and reused for the next
                ' text run; runs made only of blank lines are dropped.
                Bodies.Add(New BodyItem With {.Name = String.Empty, .Text = New List(Of String)(Text)})
                Exit For
            End If
        Next
        Text.Clear()
    End Sub

#Region "yEnc"

    Private Function DecodeYenc(ByVal Index As Integer) As Integer
        Format = Formats.yEnc
        ' Size, part and CRC are checked against the values from this header line and from the
        ' =yend line.
        Dim head As Dictionary(Of String, String) = YencValues(Lines(Index))
        Dim body As New BodyItem
        If head.ContainsKey("name") Then body.Name = head("name") Else body.Name = String.Empty
        If head.ContainsKey("part") Then
            Part = CInt(Val(head("part")))
            If head.ContainsKey("total") Then
                Parts = CInt(Val(head("total")))
            ElseIf Headers.Subject IsNot Nothing Then
                ' Without total= the Subject's part count is used, but never less than the part
                ' itself.
                Parts = Math.Max(Part, Headers.Subject.PartCount)
            Else
                Parts = Part
            End If
        End If
        ' Only the first yEnc block of an article sets Size.
        If head.ContainsKey("size") AndAlso Size = 0 Then Size = CLng(Val(head("size")))

        Dim data As New IO.MemoryStream
        Dim tail As Dictionary(Of String, String) = Nothing
        Index += 1
        Do While Index < Lines.Count
            Dim line As String = Lines(Index)
            Index += 1
            If line.StartsWith("=ypart ") Then
                ' The =ypart line only carries the byte range of the part and is not checked here.
                Continue Do
            ElseIf line.StartsWith("=yend") Then
                tail = YencValues(line)
                Exit Do
            End If
            Dim escaped As Boolean = False
            For Each c As Char In line
                If escaped Then
                    ' yEnc adds 42 to every byte and a further 64 after an escape "=", so an
                    ' escaped character loses 106; adding 512 keeps the value positive before Mod
                    ' 256, e.g. "=}" (125) gives 19.
                    data.WriteByte(CByte((AscW(c) - 106 + 512) Mod 256))
                    escaped = False
                ElseIf c = "="c Then
                    escaped = True
                Else
                    ' A plain character loses 42, e.g. "k" (107) gives 65, and "*" (42) gives 0.
                    data.WriteByte(CByte((AscW(c) - 42 + 256) Mod 256))
                End If
            Next
        Loop
        body.Data = data.ToArray

        If body.Data.Length = 0 Then body.Error = body.Error Or BodyItem.Errors.DecodeNone
        If tail Is Nothing Then
            ' When no =yend line was met before the lines ran out, the block is flagged as cut
            ' short.
            body.Error = body.Error Or BodyItem.Errors.Last
        Else
            If tail.ContainsKey("size") AndAlso CLng(Val(tail("size"))) <> body.Data.Length Then body.Error = body.Error Or BodyItem.Errors.Size
            Dim crc As String = Nothing
            ' pcrc32 covers this part alone and is preferred; crc32 is used only for a single-part
            ' post, since in a multi-part post it covers the whole file.
            If tail.ContainsKey("pcrc32") Then
                crc = tail("pcrc32")
            ElseIf tail.ContainsKey("crc32") AndAlso Not head.ContainsKey("part") Then
                crc = tail("crc32")
            End If
            Dim expected As Integer
            ' A CRC that cannot be read as hexadecimal is ignored instead of being flagged.
            If crc IsNot Nothing AndAlso Integer.TryParse(crc.Trim, NumberStyles.HexNumber, CultureInfo.InvariantCulture, expected) Then
                If expected <> Common.Crc.FromBytes(body.Data) Then body.Error = body.Error Or BodyItem.Errors.Crc
            End If
        End If
        Bodies.Add(body)
        ' Returns the index just past =yend, or Lines.Count, so Decode carries on from there.
        Return Index
    End Function

    ''' <summary>
    ''' The key=value pairs of a =ybegin or =yend line; name takes the rest of the line.
    ''' </summary>
    Private Shared Function YencValues(ByVal Line As String) As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        ' The name is taken up to the end of the line so that names with spaces or "=" stay whole,
        ' and is cut off before the other pairs are split.
        Dim p As Integer = Line.IndexOf(" name=")
        If p >= 0 Then
            values("name") = Line.Substring(p + 6).Trim
            Line = Line.Substring(0, p)
        End If
        For Each word As String In Line.Split(" "c)
            Dim q As Integer = word.IndexOf("="c)
            If q > 0 Then values(word.Substring(0, q)) = word.Substring(q + 1)
        Next
        Return values
    End Function

#End Region

#Region "UUencode"

    Private Shared Function IsUUBegin(ByVal Line As String) As Boolean
        ' "begin " plus at least three mode digits, a space and a name character needs 11
        ' characters, and p of at least 9 means three or more mode digits; "begin 644 a" passes,
        ' "begin 64 a" fails.
        If Not Line.StartsWith("begin ") OrElse Line.Length < 11 Then Return False
        Dim p As Integer = Line.IndexOf(" "c, 6)
        If p < 9 Then Return False
        For Each c As Char In Line.Substring(6, p - 6)
            If c < "0"c OrElse c > "7"c Then Return False
        Next
        Return True
    End Function

    Private Shared Function IsUUData(ByVal Text As List(Of String)) As Boolean
        Dim count As Integer
        For Each line As String In Text
            If line = String.Empty OrElse line = "end" OrElse line = "`" Then Continue For
            ' Full lines are 61 characters starting with "M" (45 bytes); the first other line ends
            ' the check, and the text counts as data only when full lines came before it and that
            ' line is long enough for its own count.
            If line.Length <> 61 OrElse line.Chars(0) <> "M"c Then Return count > 0 AndAlso UULength(line) >= 0
            count += 1
        Next
        Return count > 0
    End Function

    ''' <summary>
    ''' The number of bytes a data line holds, or -1 when the line is too short for it.
    ''' </summary>
    Private Shared Function UULength(ByVal Line As String) As Integer
        If Line.Length = 0 Then Return -1
        ' The first character holds the byte count plus 32; "M" gives 45, and a backtick gives 0
        ' through the mask.
        Dim n As Integer = (AscW(Line.Chars(0)) - 32) And 63
        ' Each 3 bytes take 4 characters after the count; n = 45 needs 1 + 15 * 4 = 61 characters,
        ' and n = 10 needs 1 + 16 - 1 = 16, one less being allowed when the count is not a
        ' multiple of 3.
        If Line.Length < 1 + (n + 2) \ 3 * 4 - If(n Mod 3 = 0, 0, 1) Then Return -1
        Return n
    End Function

    ''' <summary>
    ''' Decodes data lines after line Index up to "end"; Index -1 starts at the first line.
    ''' </summary>
    Private Function DecodeUU(ByVal Index As Integer, ByVal Name As String) As Integer
        ' Only a Text message becomes UUencode, so an article that already held yEnc keeps that
        ' format.
        If Format = Formats.Text Then Format = Formats.UUencode
        Dim body As New BodyItem With {.Name = Name.Trim}
        Dim data As New IO.MemoryStream
        Dim ended As Boolean = False
        Index += 1
        Do While Index < Lines.Count
            Dim line As String = Lines(Index)
            Index += 1
            If line = "end" Then
                ended = True
                Exit Do
            End If
            Dim n As Integer = UULength(line)
            If n < 0 Then
                ' Too-short lines are skipped; any that are not empty flag the body with Size.
                If line <> String.Empty Then body.Error = body.Error Or BodyItem.Errors.Size
                Continue Do
            End If
            Dim p As Integer = 1
            Do While n > 0
                Dim c(3) As Integer
                For k As Integer = 0 To 3
                    ' Characters past the end of a line count as 0, which fills the last group of
                    ' 4.
                    If p + k < line.Length Then c(k) = (AscW(line.Chars(p + k)) - 32) And 63
                Next
                ' Four 6-bit values are packed into three bytes; the last group writes only the
                ' bytes still left in n.
                Dim b() As Integer = {(c(0) << 2) Or (c(1) >> 4), ((c(1) << 4) Or (c(2) >> 2)) And 255, ((c(2) << 6) Or c(3)) And 255}
                For k As Integer = 0 To Math.Min(3, n) - 1
                    data.WriteByte(CByte(b(k) And 255))
                Next
                n -= 3
                p += 4
            Loop
        Loop
        body.Data = data.ToArray
        If body.Data.Length = 0 Then body.Error = body.Error Or BodyItem.Errors.DecodeNone
        ' A missing "end" is flagged only for the last part, or when there is no Subject, because
        ' middle parts never hold one.
        If Not ended AndAlso (Headers.Subject Is Nothing OrElse Headers.Subject.PartIndex >= Headers.Subject.PartCount) Then body.Error = body.Error Or BodyItem.Errors.Last
        Bodies.Add(body)
        Return Index
    End Function

#End Region

    ''' <summary>
    ''' Reads an article date such as "Tue, 15 Dec 2026 19:22:47 +0100 (CET)" into local time;
    ''' Nothing when it cannot be read.
    ''' </summary>
    Friend Shared Function ParseDate(ByVal Text As String) As Date
        ' Every "Nothing" return gives the default Date value.
        If Text Is Nothing Then Return Nothing
        Dim p As Integer = Text.IndexOf("("c)
        If p >= 0 Then Text = Text.Substring(0, p)
        Text = Text.Trim
        p = Text.IndexOf(","c)
        ' An optional weekday before the comma is dropped, leaving day, month, year, time and
        ' zone.
        If p >= 0 Then Text = Text.Substring(p + 1).Trim
        Dim words As New List(Of String)(Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
        If words.Count < 4 Then Return Nothing

        Dim offset As TimeSpan = TimeSpan.Zero
        If words.Count >= 5 Then
            Dim zone As String = words(4)
            If (zone.StartsWith("+") OrElse zone.StartsWith("-")) AndAlso zone.Length = 5 Then
                offset = New TimeSpan(CInt(Val(zone.Substring(1, 2))), CInt(Val(zone.Substring(3, 2))), 0)
                If zone.StartsWith("-") Then offset = offset.Negate
            Else
                ' The North American zone names of RFC 5322; others (GMT, UT, Z) count as UTC.
                Dim p2 As Integer = Array.IndexOf(New String() {"EDT", "EST", "CDT", "CST", "MDT", "MST", "PDT", "PST"}, zone.ToUpperInvariant)
                ' The list alternates daylight and standard time from east to west: EDT (index 0)
                ' gives -4 - 0 = -4 hours, EST (1) gives -5, CDT (2) -5, CST (3) -6, up to PST (7)
                ' with -8.
                If p2 >= 0 Then offset = TimeSpan.FromHours(-4 - (p2 + 1) \ 2)
            End If
        End If

        Dim year As Integer = CInt(Val(words(2)))
        ' Two-digit years below 50 are read as 20xx and the rest as 19xx, so "26" gives 2026 and
        ' "99" gives 1999.
        If year < 50 Then year += 2000 Else If year < 100 Then year += 1900
        Dim value As Date
        ' The day is padded so "5" matches "dd" as "05"; the time may lack seconds.
        Dim stamp As String = words(0).PadLeft(2, "0"c) & " " & words(1) & " " & year.ToString & " " & words(3)
        If Not Date.TryParseExact(stamp, New String() {"dd MMM yyyy HH:mm:ss", "dd MMM yyyy HH:mm"}, CultureInfo.InvariantCulture, DateTimeStyles.None, value) Then Return Nothing
        Return New DateTimeOffset(value, offset).LocalDateTime
    End Function

    Public Class HeaderList

        ''' <summary>
        ''' Filled in by the Message constructor; headers keep their order and duplicates.
        ''' </summary>
        Friend Items As New List(Of KeyValuePair(Of String, String))
        Private _Subject As Subject
        Private _Author As Author

        ''' <summary>
        ''' The value of the first header of that name (any case); Nothing when there is none.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Name As String) As String
            Get
                For Each pair As KeyValuePair(Of String, String) In Items
                    If String.Equals(pair.Key, Name, StringComparison.OrdinalIgnoreCase) Then Return pair.Value
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property [Date]() As Date
            Get
                Return ParseDate(Item("Date"))
            End Get
        End Property

        Public ReadOnly Property Subject() As Subject
            Get
                ' Parsed once and cached; with no Subject header it stays Nothing and is looked up
                ' again on the next read.
                If _Subject Is Nothing AndAlso Item("Subject") IsNot Nothing Then _Subject = New Subject(Item("Subject"))
                Return _Subject
            End Get
        End Property

        Public ReadOnly Property Author() As Author
            Get
                ' Made on first read even without a From header, in which case Nothing is passed
                ' to Author.
                If _Author Is Nothing Then _Author = New Author(Item("From"))
                Return _Author
            End Get
        End Property

        Public Overrides Function ToString() As String
            Dim text As New System.Text.StringBuilder
            For Each pair As KeyValuePair(Of String, String) In Items
                text.Append(pair.Key).Append(": ").Append(pair.Value).Append(ControlChars.CrLf)
            Next
            Return text.ToString
        End Function

    End Class

    ''' <summary>
    ''' A text run of the body (no Name) or a decoded attachment.
    ''' </summary>
    Public Class BodyItem

        <Flags()> Public Enum Errors
            None = 0
            ''' <summary>Nothing came out of the decoding.</summary>
            DecodeNone = 1
            Crc = 2
            Size = 4
            ''' <summary>The closing line (=yend, end) is missing.</summary>
            Last = 8
        End Enum

        Public Enum FileModes
            Overwrite
            Append
        End Enum

        Public Name As String = String.Empty
        Public [Error] As Errors
        Friend Data As Byte()
        Friend Text As List(Of String)

        Public ReadOnly Property Size() As Long
            Get
                If Data IsNot Nothing Then Return Data.Length
                ' A text run is measured by its lines joined with CRLF, not by the original line
                ' breaks.
                Return ToString.Length
            End Get
        End Property

        Public Sub ToFile(ByVal Path As String, ByVal Mode As FileModes)
            Dim bytes() As Byte = Data
            ' Text bodies are written as their CRLF-joined lines, one byte per character.
            If bytes Is Nothing Then bytes = Latin1.GetBytes(ToString)
            Using file As New IO.FileStream(Path, If(Mode = FileModes.Append, IO.FileMode.Append, IO.FileMode.Create), IO.FileAccess.Write)
                file.Write(bytes, 0, bytes.Length)
            End Using
        End Sub

        Public Overrides Function ToString() As String
            ' A body with no lines, such as an attachment, shows its name instead.
            If Text Is Nothing Then Return Name
            Return String.Join(ControlChars.CrLf, Text.ToArray)
        End Function

    End Class

End Class
