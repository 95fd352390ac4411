''' <summary>
''' Starts the stand-in news server (stubs/newsserver.py) on 127.0.0.1 with its own spool folder
''' and stops it again.
''' </summary>
Public Class NewsServer
    Implements IDisposable

    ''' <summary>
    ''' Filled in by the constructor from the server's first line of output. The server is started
    ''' on port 0, so the system picks a free port and the server has to report it.
    ''' </summary>
    Public Port As Integer
    ''' <summary>
    ''' A new GUID-named folder under the temp path for each instance, so servers in different tests
    ''' never share articles. Dispose deletes it.
    ''' </summary>
    Public Spool As String = Path.Combine(Path.GetTempPath(), "altavik-news-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Kept so that Dispose can kill the server process.
    ''' </summary>
    Private Child As Diagnostics.Process

    ''' <summary>
    ''' Resolved once, on first use of the type. Start uses it, and so do tests that post files kept
    ''' beside the scripts.
    ''' </summary>
    Public Shared ReadOnly Stubs As String = FindStubs()

    Public Sub New(ByVal Arguments As String)
        ' The caller's Arguments come after the fixed port, spool and group options, so tests can
        ' add login or connection-limit flags without repeating the rest.
        Child = Start("newsserver.py", "--port 0 --spool """ & Spool & """ --groups alt.test,alt.binaries.test " & Arguments)
        ' Blocks until the server writes its first line, so the constructor returns only after
        ' that. Reading it depends on Start redirecting standard output.
        Dim line As String = Child.StandardOutput.ReadLine()
        ' Takes the second space-separated word as the port. For a first line whose second word is
        ' 40123, Port becomes 40123. If the server exits before writing, ReadLine returns Nothing
        ' and Split throws, which fails the test here.
        Port = CInt(line.Split(" "c)(1))
    End Sub

    ''' <summary>
    ''' Posts the file yEnc-encoded in parts with the seeding script beside the server.
    ''' </summary>
    Public Sub PostFile(ByVal File As String, ByVal PartSize As Integer, ByVal Arguments As String)
        ' Posts into alt.binaries.test at this instance's port. The file path is quoted so that
        ' spaces in it survive. Using releases the process handle once the post has ended.
        Using p As Diagnostics.Process = Start("yencpost.py", "--port " & Port & " --group alt.binaries.test --part-size " & PartSize & " " & Arguments & " """ & File & """")
            p.WaitForExit()
            ' A non-zero exit code fails the test here, before any client under test connects to
            ' an incomplete group.
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    Private Shared Function Start(ByVal Script As String, ByVal Arguments As String) As Diagnostics.Process
        ' Runs python3 from the search path. The script path is quoted and the caller's arguments
        ' follow it.
        Dim info As New Diagnostics.ProcessStartInfo("python3", """" & Path.Combine(Stubs, Script) & """ " & Arguments)
        ' Shell execution must be off for standard output to be redirected.
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Return Diagnostics.Process.Start(info)
    End Function

    Private Shared Function FindStubs() As String
        ' Begins at the test binaries' folder and walks upward.
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        ' Stops at the first folder that has stubs/newsserver.py, or when GetDirectoryName returns
        ' Nothing at the root.
        Do While folder IsNot Nothing AndAlso Not File.Exists(Path.Combine(folder, "stubs", "newsserver.py"))
            ' TrimEnd is needed because BaseDirectory ends with a separator, and GetDirectoryName
            ' of "a/b/" would return "a/b" again and never climb.
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(folder, "stubs")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each step has its own Try, so a server that has already exited does not stop the spool
        ' folder from being deleted.
        Try
            Child.Kill()
            ' Waits for the process to exit before the spool is deleted.
            Child.WaitForExit()
        Catch
        End Try
        Try
            Directory.Delete(Spool, True)
        Catch
        End Try
    End Sub
End Class

''' <summary>
''' A stand-in for the window thread: what is posted to it runs when the test pumps. Dispose puts
''' the thread's own context back.
''' </summary>
Public Class Pump
    Inherits Threading.SynchronizationContext
    Implements IDisposable

    ''' <summary>
    ''' Post and Send may add work from any thread, but only Run takes it. Every callback therefore
    ''' runs on the thread that calls Run.
    ''' </summary>
    Private Queue As New System.Collections.Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' Captured when the pump is built, which means the context current on the thread calling
    ''' Install. Dispose puts it back.
    ''' </summary>
    Private Previous As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

    Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
        ' Returns at once. The callback and its state wait in the queue for the next Run.
        Queue.Add(Sub() d(state))
    End Sub

    Public Overrides Sub Send(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
        ' Lets Send hold its caller until the pumping thread has run the callback.
        Dim done As New Threading.ManualResetEventSlim
        Queue.Add(Sub()
                      d(state)
                      done.Set()
                  End Sub)
        ' Only another thread may call this. A Send from the thread inside Run would wait here
        ' while nothing takes the queued item.
        done.Wait()
    End Sub

    ''' <summary>
    ''' Runs what is posted until Done is true; fails after the time-out.
    ''' </summary>
    Public Sub Run(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Integer = 30)
        ' The deadline is measured in local time, Seconds from the moment Run was entered.
        Dim ends As Date = Now.AddSeconds(Seconds)
        ' Done is checked before each item, so work still queued when it turns true is left unrun.
        Do Until Done()
            Dim work As Action = Nothing
            ' Takes at most one item per pass and waits no more than 100 ms. This means Done and
            ' the deadline are checked about ten times a second even when nothing is posted.
            If Queue.TryTake(work, 100) Then work()
            ' With the default 30 seconds and nothing arriving, about 300 empty waits pass before
            ' the TimeoutException.
            If Now > ends Then Throw New TimeoutException()
        Loop
    End Sub

    Public Shared Function Install() As Pump
        Dim p As New Pump
        ' From here on, anything that captures SynchronizationContext.Current on this thread posts
        ' back through this pump.
        Threading.SynchronizationContext.SetSynchronizationContext(p)
        Return p
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only restores the earlier context. Work still in the queue is dropped with the pump.
        Threading.SynchronizationContext.SetSynchronizationContext(Previous)
    End Sub
End Class

Public Class NntpTests

    ''' <summary>
    ''' Records one entry per Completed event. The three lists grow together, so index i in each
    ''' describes the same event.
    ''' </summary>
    Private Class Recorder
        Public Results As New List(Of Nntp.Results)
        Public Threads As New List(Of Integer)
        Public States As New List(Of Nntp.States)
        Public Sub Add(ByVal sender As Nntp, ByVal Result As Nntp.Results, ByVal Message As String)
            Results.Add(Result)
            Threads.Add(Threading.Thread.CurrentThread.ManagedThreadId)
            ' The sender's state as it was during the event, not after.
            States.Add(sender.State)
        End Sub
    End Class

    ''' <summary>
    ''' The test window's round: connect, GROUP, HEAD of the first article, LIST, DATE, QUIT, each
    ''' command given from the handler of the one before, on the thread that made the client.
    ''' </summary>
    <Fact>
    Public Sub CommandsChainFromTheCompletedHandler()
        ' Installed before the client is created, so the client is made while the pump is the
        ' current context.
        Using pump As Pump = Pump.Install()
            Using server As New NewsServer("--user joe --password secret")
                ' Posts the server script itself in 4000-byte parts, which puts several articles
                ' in the group. groupCount >= 2 below depends on this.
                server.PostFile(Path.Combine(NewsServer.Stubs, "newsserver.py"), 4000, "--user joe --password secret")
                Dim nntp As New Nntp
                Dim log As New Recorder
                ' Filled in by the handler and checked after pumping has ended.
                Dim headDate As Date, groupCount, listCount As Integer
                AddHandler nntp.Completed,
                    Sub(sender As Nntp, Result As Nntp.Results, Message As String)
                        log.Add(sender, Result, Message)
                        ' Each case gives the next command from inside the handler. The whole
                        ' round is driven by events, with nothing else from the test after
                        ' Connect.
                        Select Case Result
                            Case Nntp.Results.Posting : sender.Group("alt.binaries.test")
                            Case Nntp.Results.GroupSelected
                                groupCount = sender.GroupData.Count
                                ' Asks only for the head of the lowest article number in the
                                ' group.
                                sender.Article(sender.GroupData.First, Nntp.Segments.Head)
                            Case Nntp.Results.Head
                                headDate = New Message(sender.ArticleData.Items).Headers.Date
                                sender.List()
                            Case Nntp.Results.List
                                listCount = sender.ListData.Count
                                sender.Date()
                            Case Nntp.Results.Date : sender.Disconnect()
                        End Select
                    End Sub
                nntp.Connect("127.0.0.1", server.Port, "joe", "secret")
                ' Waits for both the Disconnected state and six results, so the final Closing
                ' event has been recorded as well.
                pump.Run(Function() nntp.State = Nntp.States.Disconnected AndAlso log.Results.Count = 6)

                Assert.Equal(New Nntp.Results() {Nntp.Results.Posting, Nntp.Results.GroupSelected, Nntp.Results.Head, Nntp.Results.List, Nntp.Results.Date, Nntp.Results.Closing}, log.Results.ToArray)
                ' Every handler ran on the test thread, which is the one pumping and the one that
                ' made the client.
                Assert.All(log.Threads, Sub(id) Assert.Equal(Threading.Thread.CurrentThread.ManagedThreadId, id))
                ' Entry 5 is the Closing event, and the state seen inside its handler is already
                ' Disconnected.
                Assert.Equal(Nntp.States.Disconnected, log.States(5))
                Assert.True(groupCount >= 2)
                ' The server was started with two groups, so LIST returns two entries.
                Assert.Equal(2, listCount)
                ' The article was posted at the start of this test, so its date is within minutes
                ' of now. The -1 lower bound allows for small clock differences.
                Assert.InRange((Now - headDate).TotalMinutes, -1, 5)
                ' DateData is compared with UtcNow, so the DATE reply is expected in UTC and
                ' within a minute.
                Assert.InRange((Date.UtcNow - nntp.DateData).TotalMinutes, -1, 1)
                Assert.True(nntp.ConnectData.Received > 0)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Without a login the server asks for one at the first GROUP.
    ''' </summary>
    <Fact>
    Public Sub LoginIsAskedForAtTheFirstGroup()
        Using pump As Pump = Pump.Install()
            Using server As New NewsServer("--user joe --password secret")
                ' This client connects without credentials although the server requires a login.
                Dim anonymous As New Nntp, log As New Recorder
                AddHandler anonymous.Completed,
                    Sub(sender As Nntp, Result As Nntp.Results, Message As String)
                        log.Add(sender, Result, Message)
                        If Result = Nntp.Results.Posting Then sender.Group("alt.test")
                    End Sub
                anonymous.Connect("127.0.0.1", server.Port)
                ' Two results: Posting after the connect, then the server's answer to GROUP.
                pump.Run(Function() log.Results.Count = 2)
                Assert.Equal(Nntp.Results.AuthOriginal, log.Results(1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AClosedPortIsAConnectionFailure()
        Using pump As Pump = Pump.Install()
            ' Port 0 makes the listener take a free port, which is then read back.
            Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            listener.Start()
            Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
            ' Once the listener has stopped, nothing listens on that port, so the connect is
            ' refused.
            listener.Stop()
            Dim nntp As New Nntp, log As New Recorder
            ' Recorder.Add has the same signature as the Completed event, so it can be the handler
            ' directly.
            AddHandler nntp.Completed, AddressOf log.Add
            nntp.Connect("127.0.0.1", port)
            pump.Run(Function() log.Results.Count = 1)
            Assert.Equal(Nntp.Results.ConnectionFailure1, log.Results(0))
            ' Even a failed connect leaves the client Disconnected.
            Assert.Equal(Nntp.States.Disconnected, nntp.State)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectTestCountsTheConnectionsTheServerAccepts()
        Using pump As Pump = Pump.Install()
            ' The server accepts at most three connections, while the test asks for eight.
            Using server As New NewsServer("--max-connections 3 --user joe --password secret")
                ' Starts at -1 so that the wait also ends when the event reports zero connections.
                Dim count As Integer = -1
                ' Nothing is called after construction, so the constructor alone starts the
                ' connection attempts.
                Dim test As New ConnectTest("127.0.0.1", server.Port, "joe", "secret", 8)
                AddHandler test.Completed, Sub(sender As ConnectTest, e As ConnectTest.EventArgs) count = e.Count
                pump.Run(Function() count >= 0)
                Assert.Equal(3, count)
            End Using
        End Using
    End Sub

End Class

Public Class MessageTests

    Private Shared Function Lines(ByVal Text As String) As List(Of String)
        ' Splits only on LF. Lines keep no CR, and the empty string between headers and body
        ' becomes the empty separator line.
        Return New List(Of String)(Text.Split(New String() {vbLf}, StringSplitOptions.None))
    End Function

    ''' <summary>
    ''' A damaged yEnc part fails its pcrc32, and a part without =yend is flagged Last.
    ''' </summary>
    <Fact>
    Public Sub YencChecksCrcSizeAndEnd()
        ' "Cat" is 0x43 0x61 0x74 (CRC-32 A6130548); yEnc adds 42 to each byte.
        Dim encoded As String = "m" & ChrW(&H8B) & ChrW(&H9E)
        ' Headers, an empty line, then a one-part yEnc body. size=3 matches the three decoded
        ' bytes.
        Dim good As New Message(Lines("Subject: cat" & vbLf & vbLf & "=ybegin part=1 total=1 line=128 size=3 name=cat.txt" & vbLf & "=ypart begin=1 end=3" & vbLf & encoded & vbLf & "=yend size=3 part=1 pcrc32=A6130548"))
        Assert.Equal("cat.txt", good.Bodies(0).Name)
        Assert.Equal(3L, good.Bodies(0).Size)
        Assert.Equal(Message.BodyItem.Errors.None, good.Bodies(0).Error)

        ' Only the first encoded character differs, from "m" to "n", so one decoded byte changes
        ' while pcrc32 stays the same. There are no headers here, so the message starts with the
        ' yEnc body.
        Dim damaged As New Message(Lines("=ybegin part=1 total=1 line=128 size=3 name=cat.txt" & vbLf & "n" & ChrW(&H8B) & ChrW(&H9E) & vbLf & "=yend size=3 part=1 pcrc32=A6130548"))
        Assert.Equal(Message.BodyItem.Errors.Crc, damaged.Bodies(0).Error)

        ' There is no =ypart and no =yend line, which is the case flagged Last.
        Dim cut As New Message(Lines("=ybegin line=128 size=3 name=cat.txt" & vbLf & encoded))
        Assert.Equal(Message.BodyItem.Errors.Last, cut.Bodies(0).Error)
    End Sub

    ''' <summary>
    ''' UUencode between text: the text stays a text body, the attachment is decoded.
    ''' </summary>
    <Fact>
    Public Sub UuencodeAndTextBodies()
        ' Text before the begin line, one uuencoded block and text after it: this gives the three
        ' bodies checked below.
        Dim m As New Message(Lines("From: Joe <joe@example.invalid>" & vbLf & "Subject: a cat" & vbLf & "Date: Tue, 15 Dec 2026 19:22:47 -0500 (EST)" & vbLf & vbLf & "Here it is." & vbLf & "begin 644 cat.txt" & vbLf & "#0V%T" & vbLf & "`" & vbLf & "end" & vbLf & "Bye"))
        Assert.Equal(Message.Formats.UUencode, m.Format)
        Assert.Equal(3, m.Bodies.Count)
        Assert.Equal("Here it is.", m.Bodies(0).ToString)
        Assert.Equal("cat.txt", m.Bodies(1).Name)
        Assert.Equal(3L, m.Bodies(1).Size)
        Assert.Equal(Message.BodyItem.Errors.None, m.Bodies(1).Error)
        Assert.Equal("Bye", m.Bodies(2).ToString)
        ' Author.Name is the display name before the angle brackets.
        Assert.Equal("Joe", m.Headers.Author.Name)
        ' The -0500 offset adds five hours, which crosses midnight into the next day in UTC. The
        ' header date is compared in local time.
        Assert.Equal(New DateTimeOffset(2026, 12, 16, 0, 22, 47, TimeSpan.Zero).LocalDateTime, m.Headers.Date)
    End Sub

End Class

<Collection("Database")>
Public Class ManagerTests

    Private Shared Function Queue(ByVal Manager As Manager, ByVal Pump As Pump, ByVal Command As Manager.JobItem.Commands, ByVal Tag As JobTag) As Manager.JobItem
        ' Added at Normal priority. Every job added here competes with any others already queued.
        Dim job As Manager.JobItem = Manager.Jobs.Add(Command, Garviza.Common.Priorities.Normal, Tag)
        ' Any result, a failure included, ends the wait once the job reaches Done.
        Pump.Run(Function() job.State = Manager.JobItem.States.Done)
        Return job
    End Function

    ''' <summary>
    ''' The news jobs against the stand-in, with a login: LIST fills the newsgroups, GROUP counts,
    ''' XOVER files a three-part post as one article, and a POST comes back with the next XOVER.
    ''' (The Article job: MainFormTests, through File > Save.)
    ''' </summary>
    <Fact>
    Public Sub JobsFillTheDatabaseAndPost()
        Using pump As Pump = Pump.Install()
            ' Set before DB.Load, so the database is created in a new temp folder. The Database
            ' collection keeps tests that share DB from running at the same time.
            Folders.Application = Path.Combine(Path.GetTempPath(), "altavik-manager-" & Guid.NewGuid.ToString("N"))
            DB.Load()
            Dim original(59999) As Byte
            ' The seed makes the 60000 bytes the same on every run. In 25000-byte parts they post
            ' as 3 parts: 25000, 25000 and 10000.
            Call New Random(5).NextBytes(original)
            Dim source As String = Path.Combine(Folders.Application, "holiday.bin")
            File.WriteAllBytes(source, original)
            Using server As New NewsServer("--user joe --password secret")
                server.PostFile(source, 25000, "--user joe --password secret")
                Dim item As ServerItem = DB.Server.Add("127.0.0.1")
                item.Port = server.Port
                ' Names the account that is created with its credentials just below.
                item.Accounts = New String() {"joe"}
                With DB.Account.Add("joe")
                    .Username = "joe"
                    .Password = "secret"
                End With
                Dim manager As New Manager
                manager.Servers.Add(item)
                manager.Threads.Maximum = 2
                ' Threads starts with at most two workers.
                manager.Threads.Start()

                Dim job As Manager.JobItem = Queue(manager, pump, Manager.JobItem.Commands.List, New JobTag)
                ' None is the result of a job that succeeded.
                Assert.Equal(Nntp.Results.None, job.Result)
                ' The three posted parts give alt.binaries.test a count of 3.
                Assert.Equal(3, DB.Newsgroup("alt.binaries.test").Count)
                Assert.NotNull(DB.Newsgroup("alt.test"))

                Dim group As ServergroupItem = DB.Servergroup.Add("127.0.0.1", "alt.binaries.test")
                ' The server takes one connection, so the second job waits for the first.
                item.Connections = 1
                manager.Jobs.Add(Manager.JobItem.Commands.Group, Garviza.Common.Priorities.Normal, New JobTag With {.Servergroup = group.Id})
                job = manager.Jobs.Add(Manager.JobItem.Commands.Group, Garviza.Common.Priorities.Normal, New JobTag With {.Servergroup = group.Id})
                ' The second job is still Queued straight after Add, because the first holds the
                ' only connection.
                Assert.Equal(Manager.JobItem.States.Queued, job.State)
                ' Waiting for the second job means the first has already run.
                pump.Run(Function() job.State = Manager.JobItem.States.Done)
                Assert.Equal(3, group.Last)
                Assert.Equal(3, group.Remote)
                ' A disabled servergroup is left out: the job finds no place to run.
                group.Priority = Garviza.Common.Priorities.Disabled
                ' The job still reaches Done, with NotConnected as its result.
                Assert.Equal(Nntp.Results.NotConnected, Queue(manager, pump, Manager.JobItem.Commands.Group, New JobTag With {.Servergroup = group.Id}).Result)
                group.Priority = Garviza.Common.Priorities.Normal

                Queue(manager, pump, Manager.JobItem.Commands.Xover, New JobTag With {.Servergroup = group.Id})
                ' After XOVER, Remote is down to 0.
                Assert.Equal(0, group.Remote)
                Dim articles As ArticleList = DB.Articles.Open("alt.binaries.test")
                ' The three parts are filed together as one article.
                Assert.Equal(1, articles.Count)
                Dim article As ArticleItem = Nothing
                ' The empty loop leaves article holding the last item, which is the only one.
                For Each article In articles
                Next
                Assert.Equal(3, article.Parts)
                Assert.Equal("Poster", article.Name)
                Assert.Equal("holiday.bin", article.Subject.Filename)
                Assert.InRange(article.Size, 60000L, 70000L)
                Assert.InRange((Now - article.Issue).TotalMinutes, -1, 5)
                ' Source.Next reads four integers per entry (service, server, servergroup,
                ' number), so 3 parts give 12 integers.
                Assert.Equal(12, article.Source.ToArray.Length)

                ' A job cancelled while it runs ends, and its temp file goes.
                AddHandler manager.ArticleReceived, Sub(sender As Manager, received As Manager.JobItem) If received.Tag.Part = 2 Then File.Create(received.Tag.TempFile).Close() : received.Cancel()
                ' Reuses job to hold each job that has ended. The wait below compares it with the
                ' cancelled job.
                AddHandler manager.JobCompleted, Sub(sender As Manager, ended As Manager.JobItem) job = ended
                Dim cancelled As Manager.JobItem = manager.Jobs.Add(Manager.JobItem.Commands.Article, Garviza.Common.Priorities.Normal, New JobTag With {.Id = article.Id, .Source = article.Source, .Size = article.Size})
                pump.Run(Function() job Is cancelled)
                Assert.False(File.Exists(cancelled.Tag.TempFile))

                ' The empty string separates headers from body. The body has a line beginning with
                ' a dot, which NNTP requires to be dot-doubled in transit.
                Dim post As New List(Of String)(New String() {"From: Joe <joe@example.invalid>", "Newsgroups: alt.binaries.test", "Subject: hello there", "", ".a line with a dot", "bye"})
                job = Queue(manager, pump, Manager.JobItem.Commands.Post, New JobTag With {.Lines = post})
                Assert.Equal(Nntp.Results.None, job.Result)
                Queue(manager, pump, Manager.JobItem.Commands.Xover, New JobTag With {.Servergroup = group.Id})
                ' The list opened earlier now holds 2 articles: the file post and the text post.
                Assert.Equal(2, articles.Count)
                DB.Articles.Close("alt.binaries.test")
                ' No job is left waiting.
                Assert.Equal(0, manager.Jobs.Pending)
            End Using
            ' Runs after the server's Using has ended, so the server has already been disposed.
            Directory.Delete(Folders.Application, True)
        End Using
    End Sub

    ''' <summary>
    ''' A wrong password fails the job and marks the account failed, so the next job does not
    ''' try it again within its retry time.
    ''' </summary>
    <Fact>
    Public Sub AWrongPasswordFailsTheAccount()
        Using pump As Pump = Pump.Install()
            Folders.Application = Path.Combine(Path.GetTempPath(), "altavik-manager-" & Guid.NewGuid.ToString("N"))
            DB.Load()
            Using server As New NewsServer("--user joe --password secret")
                Dim item As ServerItem = DB.Server.Add("127.0.0.1")
                item.Port = server.Port
                ' The right username but the wrong password, under an account called "bad".
                item.Accounts = New String() {"bad"}
                Dim account As AccountItem = DB.Account.Add("bad")
                account.Username = "joe"
                account.Password = "guess"
                Dim manager As New Manager
                manager.Servers.Add(item)
                ' No maximum is set, so the default number of threads is used.
                manager.Threads.Start()
                Assert.Equal(Nntp.Results.AuthOriginalRejected, Queue(manager, pump, Manager.JobItem.Commands.List, New JobTag).Result)
                Assert.True(account.IsFailed)
                ' Within its retry time the failed account is not tried again, so the job finds no
                ' connection.
                Assert.Equal(Nntp.Results.NotConnected, Queue(manager, pump, Manager.JobItem.Commands.List, New JobTag).Result)
            End Using
            Directory.Delete(Folders.Application, True)
        End Using
    End Sub

End Class
