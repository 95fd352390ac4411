Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' One connection to a news server (NNTP). The public commands run in the background one at a
''' time, in the order given, and each ends with Completed on the thread that gave it, so a
''' handler may give the next command. Manager runs the same commands synchronously on its own
''' threads through the Friend Do* functions.
''' </summary>
Public Class Nntp

#Region "Types"

    ''' <summary>
    ''' Server replies keep their NNTP code as value; local outcomes take values below 100. The
    ''' values fit an Int16, as QueueItem stores them.
    ''' </summary>
    Public Enum Results As Short
        ''' <summary>
        ''' Values below 100 are local outcomes: Xpat is how DoXpat reports its 221 reply, and
        ''' DownloadLimitExceeded is how Reply reports an error text about a limit. A code with no
        ''' member, such as 281 or 381, still passes through CType as its number.
        ''' </summary>
        None = 0
        Other = 1
        Closed = 2
        HostNotFound = 3
        ConnectionFailure1 = 4
        ConnectionFailure2 = 5
        NotConnected = 6
        DownloadLimitExceeded = 7
        Xpat = 8
        [Date] = 111
        Posting = 200
        NoPosting = 201
        Closing = 205
        GroupSelected = 211
        List = 215
        Article = 220
        Head = 221
        Body = 222
        Xover = 224
        Posted = 240
        PostSend = 340
        ServiceDiscontinued = 400
        NoSuchNewsgroup = 411
        NoGroupSelected = 412
        BadArticleNumber = 423
        ArticleNotFound = 430
        PostingNotAllowed = 440
        PostingFailed = 441
        AuthSimple = 450
        AuthSimpleRejected = 452
        AuthOriginal = 480
        AuthOriginalRejected = 481
        AccessRestricted = 502
    End Enum

    ''' <summary>
    ''' Busy from the moment a command is sent; Idle returns it to Connected, and Close to
    ''' Disconnected.
    ''' </summary>
    Public Enum States
        Disconnected
        Connecting
        Connected
        Busy
        Disconnecting
    End Enum

    ''' <summary>
    ''' Used as an index into DoArticle's verbs, so this order must match HEAD, BODY, ARTICLE.
    ''' </summary>
    Public Enum Segments
        Head
        Body
        Article
    End Enum

    ''' <summary>
    ''' One line of LIST (ACTIVE): name, highest and lowest number.
    ''' </summary>
    Public Class ListItem
        Public Name As String
        Public First As Integer
        Public Last As Integer

        ''' <summary>
        ''' The size of the number range; an empty group (Last below First) counts 0.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                ' First 3000 and Last 4233 give 1234; Last 2999 gives 0.
                Return Math.Max(0, Last - First + 1)
            End Get
        End Property
    End Class

    Public Class GroupInfo
        Public Count As Integer
        Public First As Integer
        Public Last As Integer
    End Class

    Public Class ArticleInfo
        Public Number As Integer
        ''' <summary>
        ''' The lines without CR LF and with dot-stuffing removed, one character per byte.
        ''' </summary>
        Public Items As New List(Of String)
    End Class

    Public Class ConnectInfo
        Public Started As Date
        Public Received As Long

        ''' <summary>
        ''' Bytes received per second since the connection was made.
        ''' </summary>
        Public ReadOnly Property Bps() As Integer
            Get
                ' Started is Nothing before any connection, and the check below turns that into 0.
                ' For example, 1000000 bytes over 4 seconds gives 250000.
                Dim seconds As Double = (Now - Started).TotalSeconds
                If Started = Nothing OrElse seconds <= 0 Then Return 0
                Return CInt(Math.Min(Integer.MaxValue, Received / seconds))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' What Manager keeps of an XOVER line: number, subject, from, date, message-id, bytes.
    ''' </summary>
    Public Class XoverItem
        Public Number As Integer
        Public Subject As String
        Public From As String
        Public [Date] As Date
        Public MessageId As String
        Public Bytes As Long
    End Class

    Public Class XpatItem
        Public Number As Integer
        Public Value As String
    End Class

#End Region

    ''' <summary>
    ''' Raised once for each queued command: through the captured SynchronizationContext when there
    ''' is one, else on the worker thread.
    ''' </summary>
    Public Event Completed(ByVal sender As Nntp, ByVal Result As Results, ByVal Message As String)

    ''' <summary>
    ''' GroupData, ArticleData and ListData are replaced only on success and otherwise keep their
    ''' earlier values. XoverData and XpatData are emptied at every call.
    ''' </summary>
    Public GroupData As New GroupInfo
    Public ArticleData As New ArticleInfo
    Public ListData As New List(Of ListItem)
    Friend XoverData As New List(Of XoverItem)
    Public XpatData As New List(Of XpatItem)
    Public ConnectData As New ConnectInfo
    Public DateData As Date

    ''' <summary>
    ''' The status text of the last reply (or of the local failure).
    ''' </summary>
    Friend LastMessage As String = String.Empty

    Private _State As States = States.Disconnected
    Private Client As TcpClient
    Private Stream As NetworkStream
    ''' <summary>
    ''' The bytes from BufferStart up to BufferEnd have been received but not yet consumed by
    ''' ReadLine; equal indexes mean the buffer is empty.
    ''' </summary>
    Private Buffer(65535) As Byte
    Private BufferStart, BufferEnd As Integer
    ''' <summary>
    ''' Set by ReadLine when Read returns 0. Failure reads it to tell Closed from an I/O error, and
    ''' Close resets it.
    ''' </summary>
    Private PeerClosed As Boolean

    ''' <summary>
    ''' The context Completed is raised through. It is taken at construction, and Run replaces it
    ''' whenever a command is given on a thread that has one.
    ''' </summary>
    Private Context As SynchronizationContext = SynchronizationContext.Current
    ''' <summary>
    ''' The pending commands. Working stays true while a Worker drains them, so at most one command
    ''' runs at a time; both fields are guarded by locking Work.
    ''' </summary>
    Private Work As New Queue(Of Func(Of Results))
    Private Working As Boolean

    ''' <summary>
    ''' Code page 28591 maps each byte to the character of the same value and back, so text passes
    ''' through byte for byte.
    ''' </summary>
    Private Shared ReadOnly Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)

    Public ReadOnly Property State() As States
        Get
            Return _State
        End Get
    End Property

#Region "Commands (asynchronous)"

    Public Sub Connect(ByVal Host As String, ByVal Port As Integer, Optional ByVal Username As String = Nothing, Optional ByVal Password As String = Nothing)
        ' Set at once, before the worker runs, so a Disconnect given right afterwards still queues
        ' a QUIT.
        _State = States.Connecting
        Run(Function() DoConnect(Host, Port, Username, Password))
    End Sub

    ''' <summary>
    ''' Says QUIT and closes; nothing happens when there is no connection and none on its way.
    ''' </summary>
    Public Sub Disconnect()
        ' QUIT is queued behind any pending commands. If the connection never came up, DoQuit
        ' answers NotConnected.
        If _State = States.Disconnected Then Exit Sub
        Run(AddressOf DoQuit)
    End Sub

    Public Sub Group(ByVal Name As String)
        Run(Function() DoGroup(Name))
    End Sub

    Public Sub Article(ByVal Number As Integer, ByVal Segment As Segments)
        Run(Function() DoArticle(Number, Segment))
    End Sub

    Public Sub List()
        Run(AddressOf DoList)
    End Sub

    Public Sub [Date]()
        Run(AddressOf DoDate)
    End Sub

    Private Sub Run(ByVal Command As Func(Of Results))
        If SynchronizationContext.Current IsNot Nothing Then Context = SynchronizationContext.Current
        ' Only a caller that finds no worker running starts one; later callers just enqueue. When
        ' Group is followed by Article, the second call finds Working true and returns.
        SyncLock Work
            Work.Enqueue(Command)
            If Working Then Exit Sub
            Working = True
        End SyncLock
        ThreadPool.QueueUserWorkItem(AddressOf Worker)
    End Sub

    ''' <summary>
    ''' Runs commands until the queue is empty. Working is cleared under the same lock as the
    ''' emptiness check, so a concurrent Run either sees the worker still running or starts a new
    ''' one.
    ''' </summary>
    Private Sub Worker(ByVal state As Object)
        Do
            Dim command As Func(Of Results)
            SyncLock Work
                If Work.Count = 0 Then
                    Working = False
                    Exit Sub
                End If
                command = Work.Dequeue()
            End SyncLock
            Dim result As Results = command()
            ' Captured now, because the next command may overwrite LastMessage before the posted
            ' event runs.
            Dim message As String = LastMessage
            If Context Is Nothing Then
                RaiseEvent Completed(Me, result, message)
            Else
                Context.Post(Sub(o) RaiseEvent Completed(Me, result, message), Nothing)
            End If
        Loop
    End Sub

#End Region

#Region "Commands (synchronous)"

    Friend Function DoConnect(ByVal Host As String, ByVal Port As Integer, ByVal Username As String, ByVal Password As String) As Results
        ' Drops any earlier connection and resets the buffer, so a reconnect starts clean.
        Close()
        _State = States.Connecting
        ConnectData = New ConnectInfo
        Try
            Client = New TcpClient()
            ' Reads and writes time out after 60 seconds. A timeout surfaces in ReadLine or Send
            ' and is reported as ConnectionFailure2.
            Client.ReceiveTimeout = 60000
            Client.SendTimeout = 60000
            Client.Connect(Host, Port)
            Stream = Client.GetStream()
            ConnectData.Started = Now
        Catch ex As SocketException When ex.SocketErrorCode = SocketError.HostNotFound OrElse ex.SocketErrorCode = SocketError.NoData
            Return Fail(Results.HostNotFound, ex.Message)
        Catch ex As Exception
            Return Fail(Results.ConnectionFailure1, ex.Message)
        End Try

        Dim greeting As Results = Reply()
        ' Only 200 or 201 counts as a usable greeting. Any other result, including a failed read,
        ' closes the connection and is returned as it is.
        If greeting <> Results.Posting AndAlso greeting <> Results.NoPosting Then
            Close()
            Return greeting
        End If
        ' Kept aside because the reply to MODE READER overwrites LastMessage.
        Dim greetingText As String = LastMessage

        If Username IsNot Nothing AndAlso Username <> String.Empty Then
            ' 381 asks for the password, and 281 means accepted. 481 or 482 is told as
            ' AuthOriginalRejected; any other code is returned as it is.
            Dim result As Results = Command("AUTHINFO USER " & Username)
            If CInt(result) = 381 Then result = Command("AUTHINFO PASS " & Password)
            Select Case CInt(result)
                Case 281
                Case 481, 482 : Return Idle(Results.AuthOriginalRejected)
                Case Else : Return Idle(result)
            End Select
        End If

        ' MODE READER tells the posting permission again; a server that wants no such command
        ' keeps the greeting's.
        Dim mode As Results = Command("MODE READER")
        ' A 200 or 201 from MODE READER replaces the greeting's permission. If the command broke
        ' the connection, its failure is returned. Any other reply, such as an unknown-command
        ' error, keeps the greeting and its text.
        If mode = Results.Posting OrElse mode = Results.NoPosting Then
            greeting = mode
        ElseIf _State = States.Disconnected Then
            Return mode
        Else
            LastMessage = greetingText
        End If
        Return Idle(greeting)
    End Function

    Friend Function DoQuit() As Results
        If Stream Is Nothing Then
            Close()
            Return Fail(Results.NotConnected, "Not connected")
        End If
        ' The connection is closed whatever QUIT answers; any reply but 205 is told as Closed.
        _State = States.Disconnecting
        Dim result As Results = Command("QUIT")
        Close()
        If result <> Results.Closing Then result = Results.Closed
        Return result
    End Function

    Friend Function DoGroup(ByVal Name As String) As Results
        Dim result As Results = Command("GROUP " & Name)
        If result = Results.GroupSelected Then
            ' The text after 211 reads "count first last name": "1234 3000 4233 alt.test" gives
            ' Count 1234, First 3000 and Last 4233. Fewer than three words leave all three at
            ' zero.
            Dim words() As String = LastMessage.Split(" "c)
            GroupData = New GroupInfo
            If words.Length >= 3 Then
                GroupData.Count = ToInteger(words(0))
                GroupData.First = ToInteger(words(1))
                GroupData.Last = ToInteger(words(2))
            End If
        End If
        Return Idle(result)
    End Function

    Friend Function DoArticle(ByVal Number As Integer, ByVal Segment As Segments) As Results
        Return DoArticle(Number.ToString, Segment)
    End Function

    ''' <summary>
    ''' Fetches by article number, or by message-id ("&lt;id&gt;", as an NZB file names its segments).
    ''' </summary>
    Friend Function DoArticle(ByVal Id As String, ByVal Segment As Segments) As Results
        ' Indexed by the Segments value; the trailing space separates the verb from its argument.
        Static verbs() As String = {"HEAD ", "BODY ", "ARTICLE "}
        Dim result As Results = Command(verbs(Segment) & Id)
        Select Case result
            Case Results.Head, Results.Body, Results.Article
                ' A message-id starts with "<", so Val yields 0 and Number is 0; a numeric id
                ' gives its number.
                ArticleData = New ArticleInfo With {.Number = CInt(Val(Id))}
                ' A block that is cut short closes the connection and is reported as Closed or
                ' ConnectionFailure2.
                If Not ReadBlock(ArticleData.Items) Then Return Failure()
            Case Else
                ' 420 (no current article) is told as a bad number.
                If CInt(result) = 420 Then result = Results.BadArticleNumber
        End Select
        Return Idle(result)
    End Function

    Friend Function DoList() As Results
        Dim result As Results = Command("LIST")
        If result = Results.List Then
            Dim lines As New List(Of String)
            If Not ReadBlock(lines) Then Return Failure()
            ListData = New List(Of ListItem)
            For Each line As String In lines
                ' LIST lines read "name last first flag", with the highest number before the
                ' lowest, so words(1) is Last and words(2) is First. Lines with fewer than three
                ' words are skipped.
                Dim words() As String = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If words.Length >= 3 Then
                    ListData.Add(New ListItem With {.Name = words(0), .Last = ToInteger(words(1)), .First = ToInteger(words(2))})
                End If
            Next
        End If
        Return Idle(result)
    End Function

    Friend Function DoDate() As Results
        Dim result As Results = Command("DATE")
        If result = Results.Date Then
            Dim value As Date
            ' The reply is yyyyMMddHHmmss in UTC, and the parsed value stays UTC. An unparsable
            ' reply keeps the earlier DateData, yet the result is still Date.
            If Date.TryParseExact(LastMessage.Trim, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AssumeUniversal Or Globalization.DateTimeStyles.AdjustToUniversal, value) Then
                DateData = value
            End If
        End If
        Return Idle(result)
    End Function

    Friend Function DoXover(ByVal First As Integer, ByVal Last As Integer) As Results
        Dim result As Results = Command("XOVER " & First.ToString & "-" & Last.ToString)
        ' Emptied before the reply is checked, so a failed XOVER leaves no stale entries behind.
        XoverData = New List(Of XoverItem)
        If result = Results.Xover Then
            Dim lines As New List(Of String)
            If Not ReadBlock(lines) Then Return Failure()
            For Each line As String In lines
                Dim fields() As String = line.Split(ControlChars.Tab)
                ' The fields are number, subject, from, date, message-id, references, bytes and
                ' lines; references is skipped. Lines with fewer than eight fields are dropped,
                ' and Bytes passes through ToInteger, which caps it at Integer.MaxValue.
                If fields.Length >= 8 Then
                    XoverData.Add(New XoverItem With {.Number = ToInteger(fields(0)), .Subject = fields(1), .From = fields(2), .Date = Message.ParseDate(fields(3)), .MessageId = fields(4), .Bytes = ToInteger(fields(6))})
                End If
            Next
        ElseIf CInt(result) = 420 Then
            ' An empty range: nothing to tell.
            result = Results.Xover
        End If
        Return Idle(result)
    End Function

    Friend Function DoXpat(ByVal Header As String, ByVal First As Integer, ByVal Last As Integer, ByVal Pattern As String) As Results
        Dim result As Results = Command("XPAT " & Header & " " & First.ToString & "-" & Last.ToString & " " & Pattern)
        XpatData = New List(Of XpatItem)
        ' XPAT answers 221, the code HEAD also uses.
        If result = Results.Head Then
            Dim lines As New List(Of String)
            If Not ReadBlock(lines) Then Return Failure()
            For Each line As String In lines
                Dim p As Integer = line.IndexOf(" "c)
                ' Each line is "number value", and the value is everything after the first space:
                ' "4233 Re: test" gives 4233 and "Re: test". A line without a space, or one that
                ' starts with a space, is skipped.
                If p > 0 Then XpatData.Add(New XpatItem With {.Number = ToInteger(line.Substring(0, p)), .Value = line.Substring(p + 1)})
            Next
            result = Results.Xpat
        End If
        Return Idle(result)
    End Function

    ''' <summary>
    ''' Posts an article given as lines: the headers, an empty line and the body.
    ''' </summary>
    Friend Function DoPost(ByVal Lines As List(Of String)) As Results
        Dim result As Results = Command("POST")
        If result = Results.PostSend Then
            Dim text As New System.Text.StringBuilder
            For Each line As String In Lines
                ' Dot-stuffing: a line that starts with "." gets a second dot, so no body line can
                ' pass for the lone dot that ends the article below.
                If line.StartsWith(".") Then text.Append(".")
                text.Append(line).Append(ControlChars.CrLf)
            Next
            text.Append(".").Append(ControlChars.CrLf)
            If Not Send(text.ToString) Then Return Failure()
            ' This second reply is the outcome of the post.
            result = Reply()
        End If
        Return Idle(result)
    End Function

#End Region

#Region "Line I/O"

    ''' <summary>
    ''' Every command passes through here. Without a stream it returns NotConnected and sends
    ''' nothing; a failed send closes the connection.
    ''' </summary>
    Private Function Command(ByVal Text As String) As Results
        If Stream Is Nothing Then Return Fail(Results.NotConnected, "Not connected")
        _State = States.Busy
        If Not Send(Text & ControlChars.CrLf) Then Return Failure()
        Return Reply()
    End Function

    Private Function Send(ByVal Text As String) As Boolean
        Try
            Dim bytes() As Byte = Latin1.GetBytes(Text)
            Stream.Write(bytes, 0, bytes.Length)
            Return True
        Catch ex As Exception
            LastMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads a status line; LastMessage gets the text after the code.
    ''' </summary>
    Private Function Reply() As Results
        Dim line As String = ReadLine()
        If line Is Nothing Then Return Failure()
        Dim code As Integer
        ' A line that is too short, or that does not start with three digits, is returned as Other
        ' with the whole line as its message.
        If line.Length < 3 OrElse Not Integer.TryParse(line.Substring(0, 3), code) Then
            LastMessage = line
            Return Results.Other
        End If
        LastMessage = line.Substring(3).Trim
        ' Any reply of 400 or above whose text mentions "limit" is reported as
        ' DownloadLimitExceeded instead of its code.
        If code >= 400 AndAlso LastMessage.IndexOf("limit", StringComparison.OrdinalIgnoreCase) >= 0 Then Return Results.DownloadLimitExceeded
        Return CType(code, Results)
    End Function

    ''' <summary>
    ''' Reads a multi-line block up to the lone dot, undoing the dot-stuffing.
    ''' </summary>
    Private Function ReadBlock(ByVal Lines As List(Of String)) As Boolean
        Do
            Dim line As String = ReadLine()
            If line Is Nothing Then Return False
            ' A line starting with "." either ends the block, when it is the lone dot, or loses
            ' that first dot: "..x" becomes ".x".
            If line.StartsWith(".") Then
                If line.Length = 1 Then Return True
                line = line.Substring(1)
            End If
            Lines.Add(line)
        Loop
    End Function

    Private Function ReadLine() As String
        Dim line As New System.Text.StringBuilder
        Try
            Do
                If BufferStart = BufferEnd Then
                    BufferStart = 0
                    ' Refills only once everything buffered has been consumed. A Read that returns
                    ' 0 means the server closed its end.
                    BufferEnd = Stream.Read(Buffer, 0, Buffer.Length)
                    If BufferEnd <= 0 Then
                        BufferEnd = 0
                        PeerClosed = True
                        LastMessage = "Connection closed by the server"
                        Return Nothing
                    End If
                    ' Counts every byte received, status lines included, for Bps.
                    ConnectData.Received += BufferEnd
                End If
                ' A line can span several reads. The bytes before an LF are appended, and the loop
                ' keeps reading until an LF arrives.
                Dim p As Integer = Array.IndexOf(Buffer, CByte(10), BufferStart, BufferEnd - BufferStart)
                If p < 0 Then
                    line.Append(Latin1.GetString(Buffer, BufferStart, BufferEnd - BufferStart))
                    BufferStart = BufferEnd
                Else
                    line.Append(Latin1.GetString(Buffer, BufferStart, p - BufferStart))
                    BufferStart = p + 1
                    ' The CR may have arrived in the previous chunk, so it is stripped from the
                    ' assembled line rather than from the buffer.
                    If line.Length > 0 AndAlso line.Chars(line.Length - 1) = ControlChars.Cr Then line.Length -= 1
                    Return line.ToString
                End If
            Loop
        Catch ex As Exception
            ' Timeouts and socket errors end up here. PeerClosed stays false, so Failure reports
            ' ConnectionFailure2.
            LastMessage = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A broken connection: closed, and told as Closed when the server ended it, else as an I/O
    ''' failure.
    ''' </summary>
    Private Function Failure() As Results
        ' Read before Close, because Close resets PeerClosed.
        Dim closedByServer As Boolean = PeerClosed
        Close()
        If closedByServer Then Return Results.Closed
        Return Results.ConnectionFailure2
    End Function

    ''' <summary>
    ''' Unlike Failure, this sets the message itself after closing; it serves failures found before
    ''' any read or write.
    ''' </summary>
    Private Function Fail(ByVal Result As Results, ByVal Text As String) As Results
        Close()
        LastMessage = Text
        Return Result
    End Function

    Private Function Idle(ByVal Result As Results) As Results
        ' After a Close, Stream is Nothing, so State stays Disconnected.
        If Stream IsNot Nothing Then _State = States.Connected
        Return Result
    End Function

    Friend Sub Close()
        Try
            ' Errors while closing are ignored; the fields below are reset either way.
            If Client IsNot Nothing Then Client.Close()
        Catch
        End Try
        Client = Nothing
        Stream = Nothing
        BufferStart = 0
        BufferEnd = 0
        PeerClosed = False
        _State = States.Disconnected
    End Sub

    Private Shared Function ToInteger(ByVal Text As String) As Integer
        Dim value As Long
        ' Text that is not a number gives 0, and values outside the Integer range are clamped:
        ' "3000000000" gives 2147483647.
        If Long.TryParse(Text.Trim, value) Then Return CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, value)))
        Return 0
    End Function

#End Region

End Class
