Imports System.Threading
Imports Garviza.Common

''' <summary>
''' Runs the queued news jobs on up to Threads.Maximum connections at once, each on its own
''' thread. Servers and accounts are chosen by priority among the registered Servers, skipping
''' those whose Failed time is within their Retry seconds; a server gets no more connections than
''' its Connections (0: no limit). Jobs are picked by priority, then in the order queued. The database is read and changed, and the events are raised, on the thread
''' that made the Manager (the window's), never on a connection's thread:
''' ArticleReceived after each part of an Article job (its lines are in Job.Connection.Nntp
''' .ArticleData; Tag.Part, TempFile and PrevFile are set for it), JobCompleted when a job has
''' ended (cancelled too).
''' </summary>
Public Class Manager

    Public Event ArticleReceived(ByVal sender As Manager, ByVal Job As JobItem)
    Public Event JobCompleted(ByVal sender As Manager, ByVal Job As JobItem)

    ''' <summary>
    ''' The servers jobs may use (MainForm.RegisterServers fills it).
    ''' </summary>
    Public Servers As New List(Of ServerItem)
    Public ReadOnly Threads As ThreadsHandler
    Public ReadOnly Jobs As JobsHandler

    Friend Gate As New Object
    Private Context As SynchronizationContext = SynchronizationContext.Current
    Private Slots As New List(Of ConnectionItem)
    Private Dispatching As Boolean
    Private SpeedTime As Date
    Private SpeedBytes As Long

    Public Sub New()
        Threads = New ThreadsHandler(Me)
        Jobs = New JobsHandler(Me)
    End Sub

    ''' <summary>
    ''' Bytes per second received by all jobs since the previous call.
    ''' </summary>
    Public ReadOnly Property Speed() As Long
        Get
            Dim total As Long
            For Each job As JobItem In Jobs
                total += job.Received
            Next
            Dim seconds As Double = (Now - SpeedTime).TotalSeconds
            Dim value As Long
            If SpeedTime <> Nothing AndAlso seconds > 0 Then value = CLng(Math.Max(0, total - SpeedBytes) / seconds)
            SpeedTime = Now
            SpeedBytes = total
            Return value
        End Get
    End Property

#Region "Types"

    Public Class JobItem

        Public Enum Commands
            List
            Group
            Xover
            Xpat
            Article
            Post
        End Enum

        Public Enum States
            Queued
            Running
            Done
            Cancelled
        End Enum

        Private Owner As Manager
        Private _Command As Commands
        Private _Index As Integer

        Public State As States = States.Queued
        Public Priority As Priorities
        ''' <summary>
        ''' Date.MinValue until the job starts and until it ends.
        ''' </summary>
        Public Started, Ended As Date
        Public Result As Nntp.Results = Nntp.Results.None
        Public Message As String = String.Empty
        Public Connection As ConnectionItem
        Public Tag As Object

        Friend ReceivedDone, Mark As Long
        Friend Live As Boolean

        Friend Sub New(ByVal Owner As Manager, ByVal Command As Commands, ByVal Index As Integer, ByVal Priority As Priorities, ByVal Tag As Object)
            Me.Owner = Owner
            _Command = Command
            _Index = Index
            Me.Priority = Priority
            Me.Tag = Tag
        End Sub

        Public ReadOnly Property Command() As Commands
            Get
                Return _Command
            End Get
        End Property

        ''' <summary>
        ''' The place in Manager.Jobs, from 0.
        ''' </summary>
        Public ReadOnly Property Index() As Integer
            Get
                Return _Index
            End Get
        End Property

        ''' <summary>
        ''' Bytes received for this job, counting the command running now.
        ''' </summary>
        Public ReadOnly Property Received() As Long
            Get
                Dim con As ConnectionItem = Connection
                If Live AndAlso con IsNot Nothing Then Return ReceivedDone + Math.Max(0, con.Nntp.ConnectData.Received - Mark)
                Return ReceivedDone
            End Get
        End Property

        ''' <summary>
        ''' Ends a queued or running job; a running one loses its connection at once.
        ''' </summary>
        Public Sub Cancel()
            SyncLock Owner.Gate
                If State = States.Done OrElse State = States.Cancelled Then Exit Sub
                Dim running As Boolean = (State = States.Running)
                State = States.Cancelled
                Ended = Now
                If running AndAlso Connection IsNot Nothing Then Connection.Abort()
            End SyncLock
        End Sub

    End Class

    ''' <summary>
    ''' One of the Manager's connections; Nntp holds the last reply's data.
    ''' </summary>
    Public Class ConnectionItem
        Public ReadOnly Nntp As New Nntp
        Friend Host As String
        ''' <summary>The server the job was started for.</summary>
        Friend Target As String
        Friend Username As String
        Friend Group As String
        Friend Job As JobItem
        Friend Aborted As Boolean

        Friend Sub Abort()
            Aborted = True
            Nntp.Close()
        End Sub

        Friend Sub Quit(ByVal State As Object)
            Nntp.DoQuit()
        End Sub
    End Class

    Public Class ThreadsHandler

        Public Enum States
            Idle
            Running
        End Enum

        Private Owner As Manager
        Private _Maximum As Integer = 1
        Friend Running As Boolean

        Friend Sub New(ByVal Owner As Manager)
            Me.Owner = Owner
        End Sub

        ''' <summary>
        ''' How many connections may work at once, 1 to 8.
        ''' </summary>
        Public Property Maximum() As Integer
            Get
                Return _Maximum
            End Get
            Set(ByVal Value As Integer)
                _Maximum = Math.Max(1, Math.Min(8, Value))
                Owner.Dispatch()
            End Set
        End Property

        ''' <summary>
        ''' Running while a job is at work.
        ''' </summary>
        Public ReadOnly Property State() As States
            Get
                For Each slot As ConnectionItem In Owner.Slots
                    If slot.Job IsNot Nothing Then Return States.Running
                Next
                Return States.Idle
            End Get
        End Property

        Public Sub Start()
            If SynchronizationContext.Current IsNot Nothing Then Owner.Context = SynchronizationContext.Current
            Running = True
            Owner.Dispatch()
        End Sub

        ''' <summary>
        ''' Takes no more jobs; those at work lose their connection and wait in the queue again.
        ''' </summary>
        Public Sub [Stop]()
            SyncLock Owner.Gate
                Running = False
                For Each slot As ConnectionItem In Owner.Slots
                    If slot.Job IsNot Nothing Then slot.Abort()
                Next
            End SyncLock
        End Sub

    End Class

    Public Class JobsHandler
        Implements IEnumerable(Of JobItem)

        Private Owner As Manager
        Private Items As New List(Of JobItem)

        Friend Sub New(ByVal Owner As Manager)
            Me.Owner = Owner
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As JobItem
            Get
                Return Items(Index)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' Jobs queued or at work.
        ''' </summary>
        Public ReadOnly Property Pending() As Integer
            Get
                Dim n As Integer
                For Each job As JobItem In Items
                    If job.State = JobItem.States.Queued OrElse job.State = JobItem.States.Running Then n += 1
                Next
                Return n
            End Get
        End Property

        ''' <summary>
        ''' Queues a job (Tag: a JobTag); it starts at once when the threads run.
        ''' </summary>
        Public Function Add(ByVal Command As JobItem.Commands, ByVal Priority As Priorities, ByVal Tag As Object) As JobItem
            Dim job As JobItem
            SyncLock Owner.Gate
                job = New JobItem(Owner, Command, Items.Count, Priority, Tag)
                Items.Add(job)
            End SyncLock
            Owner.Dispatch()
            Return job
        End Function

        Public Function GetEnumerator() As IEnumerator(Of JobItem) Implements IEnumerable(Of JobItem).GetEnumerator
            Return Items.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator
        End Function

    End Class

    ''' <summary>
    ''' Where one step of a job can be done: a server (and account), with the newsgroup and
    ''' article number for group and article commands.
    ''' </summary>
    Private Class Candidate
        Public Host As String
        Public Port As Integer
        Public Account As String
        Public Username As String
        Public Password As String
        Public Servergroup As Integer
        Public Newsgroup As String
        Public Number As Integer
        Public Pointer As Integer
        Public Priority As Priorities
    End Class

    ''' <summary>
    ''' What a job's run found, applied to the database when it ends.
    ''' </summary>
    Private Class Outcome
        Public FailedServers As New List(Of String)
        Public FailedAccounts As New List(Of String)
        Public Used As Candidate
        Public List As List(Of Nntp.ListItem)
        Public Group As Nntp.GroupInfo
        Public Xover As New List(Of Nntp.XoverItem)
        Public Text As String = String.Empty
    End Class

#End Region

#Region "Dispatch (window thread)"

    ''' <summary>
    ''' Gives waiting jobs to free connections while the threads run.
    ''' </summary>
    Friend Sub Dispatch()
        SyncLock Gate
            ' A job ended or added while dispatching is seen by the loop below.
            If Not Threads.Running OrElse Dispatching Then Exit Sub
            Dispatching = True
            Try
                Do
                    Dim busy As Integer = 0
                    For Each slot As ConnectionItem In Slots
                        If slot.Job IsNot Nothing Then busy += 1
                    Next
                    If busy >= Threads.Maximum Then Exit Do

                    Dim job As JobItem = NextJob()
                    If job Is Nothing Then
                        CloseIdle()
                        Exit Do
                    End If

                    Dim failure As Nntp.Results
                    Dim plan As List(Of List(Of Candidate)) = MakePlan(job, failure)
                    If plan Is Nothing Then
                        job.Started = Now
                        Finish(Nothing, job, failure, New Outcome)
                        Continue Do
                    End If

                    ' A server takes no more connections than its Connections (0: no limit).
                    Dim target As Candidate = plan(0).Find(AddressOf UnderLimit)
                    If target Is Nothing Then Exit Do
                    plan(0).Remove(target)
                    plan(0).Insert(0, target)

                    Dim free As ConnectionItem = Nothing
                    For Each slot As ConnectionItem In Slots
                        If slot.Job Is Nothing AndAlso (free Is Nothing OrElse String.Equals(slot.Host, plan(0)(0).Host, StringComparison.OrdinalIgnoreCase)) Then free = slot
                    Next
                    If free Is Nothing Then
                        free = New ConnectionItem
                        Slots.Add(free)
                    End If
                    StartWork(free, job, plan)
                Loop
            Finally
                Dispatching = False
            End Try
        End SyncLock
    End Sub

    Private Function UnderLimit(ByVal Place As Candidate) As Boolean
        Dim server As ServerItem = FindServer(Place.Host)
        If server Is Nothing OrElse server.Connections = 0 Then Return True
        Dim busy As Integer = 0
        For Each slot As ConnectionItem In Slots
            If slot.Job IsNot Nothing AndAlso String.Equals(slot.Target, Place.Host, StringComparison.OrdinalIgnoreCase) Then busy += 1
        Next
        Return busy < server.Connections
    End Function

    Private Sub StartWork(ByVal Slot As ConnectionItem, ByVal Job As JobItem, ByVal Plan As List(Of List(Of Candidate)))
        Slot.Job = Job
        Slot.Target = Plan(0)(0).Host
        Slot.Aborted = False
        Job.Connection = Slot
        Job.State = JobItem.States.Running
        Job.Started = Now
        Dim worker As New Thread(Sub() Work(Slot, Job, Plan))
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Function NextJob() As JobItem
        Dim best As JobItem = Nothing
        For Each job As JobItem In Jobs
            If job.State = JobItem.States.Queued AndAlso job.Priority > Priorities.Disabled Then
                If best Is Nothing OrElse job.Priority > best.Priority Then best = job
            End If
        Next
        Return best
    End Function

    ''' <summary>
    ''' Says goodbye on the connections no job uses, when no job waits; a later job gets a new
    ''' connection.
    ''' </summary>
    Private Sub CloseIdle()
        For Each slot As ConnectionItem In Slots.ToArray
            If slot.Job Is Nothing Then
                Slots.Remove(slot)
                If slot.Nntp.State <> Nntp.States.Disconnected Then ThreadPool.QueueUserWorkItem(AddressOf slot.Quit)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The steps of a job, each with the places it can be done, best first (an Article job has
    ''' one step per part); Nothing with the reason when there is no place for a step.
    ''' </summary>
    Private Function MakePlan(ByVal Job As JobItem, ByRef Failure As Nntp.Results) As List(Of List(Of Candidate))
        Dim tag As JobTag = DirectCast(Job.Tag, JobTag)
        Dim plan As New List(Of List(Of Candidate))
        Failure = Nntp.Results.NotConnected

        Select Case Job.Command
            Case JobItem.Commands.List, JobItem.Commands.Post
                Dim steps As New List(Of Candidate)
                For Each server As ServerItem In SortedServers()
                    If tag.Server Is Nothing OrElse String.Equals(tag.Server, server.Host, StringComparison.OrdinalIgnoreCase) Then
                        Dim c As Candidate = ServerCandidate(server)
                        If c IsNot Nothing Then steps.Add(c)
                    End If
                Next
                plan.Add(steps)

            Case JobItem.Commands.Group, JobItem.Commands.Xover, JobItem.Commands.Xpat
                Dim steps As New List(Of Candidate)
                Dim servergroup As ServergroupItem = DB.Servergroup(tag.Servergroup)
                If servergroup Is Nothing Then
                    Failure = Nntp.Results.NoSuchNewsgroup
                    Return Nothing
                End If
                Dim c As Candidate = ServerCandidate(FindServer(servergroup.Server))
                If c IsNot Nothing AndAlso servergroup.Priority > Priorities.Disabled Then
                    c.Servergroup = servergroup.Id
                    c.Newsgroup = servergroup.Newsgroup
                    c.Pointer = servergroup.Pointer
                    steps.Add(c)
                End If
                plan.Add(steps)

            Case JobItem.Commands.Article
                ' The Source holds four numbers per place: part, server, servergroup (negated) and
                ' article number.
                Dim part, servergroupId, number As Integer
                Dim known As New List(Of Boolean)
                If tag.Source IsNot Nothing Then
                    Dim items As Integer() = tag.Source.ToArray
                    For i As Integer = 0 To items.Length - 4 Step 4
                        part = Math.Max(1, items(i))
                        servergroupId = -items(i + 2)
                        number = items(i + 3)
                        Do While plan.Count < part
                            plan.Add(New List(Of Candidate))
                            known.Add(False)
                        Loop
                        known(part - 1) = True
                        Dim servergroup As ServergroupItem = DB.Servergroup(servergroupId)
                        If servergroup Is Nothing OrElse servergroup.Priority <= Priorities.Disabled Then Continue For
                        Dim c As Candidate = ServerCandidate(FindServer(servergroup.Server))
                        If c Is Nothing Then Continue For
                        c.Servergroup = servergroupId
                        c.Newsgroup = servergroup.Newsgroup
                        c.Number = number
                        c.Priority = servergroup.Priority
                        plan(part - 1).Add(c)
                    Next
                End If
                ' A part nobody has is not found; one only on unusable servers has no connection.
                Failure = If(plan.Count = 0 OrElse known.Contains(False), Nntp.Results.ArticleNotFound, Nntp.Results.NotConnected)
                ' Places in servergroups of higher priority come first, then those on better servers.
                For Each steps As List(Of Candidate) In plan
                    Dim order As List(Of ServerItem) = SortedServers()
                    steps.Sort(Function(a, b) If(a.Priority = b.Priority, order.FindIndex(Function(s) s.Host = a.Host).CompareTo(order.FindIndex(Function(s) s.Host = b.Host)), b.Priority.CompareTo(a.Priority)))
                Next
        End Select

        If plan.Count = 0 Then Return Nothing
        For Each steps As List(Of Candidate) In plan
            If steps.Count = 0 Then Return Nothing
        Next
        Return plan
    End Function

    Private Function SortedServers() As List(Of ServerItem)
        Dim list As New List(Of ServerItem)(Servers)
        ' A stable sort: equal priorities keep the registered order.
        Dim order As New List(Of ServerItem)(Servers)
        list.Sort(Function(a, b) If(a.Priority = b.Priority, order.IndexOf(a).CompareTo(order.IndexOf(b)), b.Priority.CompareTo(a.Priority)))
        Return list
    End Function

    Private Function FindServer(ByVal Host As String) As ServerItem
        For Each server As ServerItem In Servers
            If String.Equals(server.Host, Host, StringComparison.OrdinalIgnoreCase) Then Return server
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The server with its best usable account; Nothing when the server is disabled or failed,
    ''' or all its accounts are.
    ''' </summary>
    Private Function ServerCandidate(ByVal Server As ServerItem) As Candidate
        If Server Is Nothing OrElse Server.Priority <= Priorities.Disabled OrElse Server.IsFailed Then Return Nothing
        Dim c As New Candidate With {.Host = Server.Host, .Port = Server.Port}
        If c.Port = 0 Then c.Port = 119
        If Server.Accounts IsNot Nothing AndAlso Server.Accounts.Length > 0 Then
            Dim best As AccountItem = Nothing
            For Each name As String In Server.Accounts
                Dim account As AccountItem = DB.Account.Item(name)
                If account Is Nothing OrElse account.Priority <= Priorities.Disabled OrElse account.IsFailed Then Continue For
                If best Is Nothing OrElse account.Priority > best.Priority Then best = account
            Next
            If best Is Nothing Then Return Nothing
            c.Account = best.Name
            c.Username = best.Username
            c.Password = best.Password
        End If
        Return c
    End Function

    ''' <summary>
    ''' Applies what a job did to the database, ends it and raises JobCompleted; a job stopped by
    ''' Threads.Stop waits in the queue again.
    ''' </summary>
    Private Sub Finish(ByVal Slot As ConnectionItem, ByVal Job As JobItem, ByVal Result As Nntp.Results, ByVal Run As Outcome)
        Dim tag As JobTag = DirectCast(Job.Tag, JobTag)
        Dim aborted As Boolean = False
        If Slot IsNot Nothing Then
            aborted = Slot.Aborted
            Slot.Job = Nothing
        End If

        For Each host As String In Run.FailedServers
            Dim server As ServerItem = FindServer(host)
            If server IsNot Nothing Then
                server.Failed = Now
                If server.Tries < Byte.MaxValue Then server.Tries = CByte(server.Tries + 1)
            End If
        Next
        For Each name As String In Run.FailedAccounts
            Dim account As AccountItem = DB.Account.Item(name)
            If account IsNot Nothing Then account.Failed = Now
        Next
        If Run.Used IsNot Nothing Then
            Dim server As ServerItem = FindServer(Run.Used.Host)
            If server IsNot Nothing Then
                server.Used = Now
                server.Tries = 0
                server.Received += Job.Received
                server.Bps = Slot.Nntp.ConnectData.Bps
            End If
            If Run.Used.Account IsNot Nothing Then
                Dim account As AccountItem = DB.Account.Item(Run.Used.Account)
                If account IsNot Nothing Then
                    account.Used = Now
                    account.Downloaded += Job.Received
                End If
            End If
        End If

        If Job.State = JobItem.States.Cancelled Then
            ' Cancelled: the job ends with nothing saved, and its temp file goes.
            If tag.TempFile IsNot Nothing AndAlso IO.File.Exists(tag.TempFile) Then IO.File.Delete(tag.TempFile)
            Job.Result = Nntp.Results.Closed
            Job.Message = MyForm.Translate("Cancelled")
            RaiseEvent JobCompleted(Me, Job)
            Dispatch()
            Exit Sub
        End If
        If aborted Then
            ' Stopped: the job starts again from its beginning.
            Job.State = JobItem.States.Queued
            Job.Started = Nothing
            Job.ReceivedDone = 0
            Job.Live = False
            tag.Part = 0
            tag.TempFile = Nothing
            tag.PrevFile = Nothing
            Dispatch()
            Exit Sub
        End If

        If Success(Job.Command, Result) Then
            Select Case Job.Command
                Case JobItem.Commands.List
                    UpdateNewsgroups(Run)
                Case JobItem.Commands.Group
                    UpdateServergroup(Run, False)
                Case JobItem.Commands.Xover
                    UpdateServergroup(Run, True)
            End Select
            If Job.Command = JobItem.Commands.Article Then
                ' MessageSave sets the article's own result; this is for a job nobody decodes.
                If Job.Result = Nntp.Results.None Then
                    Job.Result = Nntp.Results.Article
                    Job.Message = Strings.Result(Nntp.Results.Article)
                End If
            Else
                Job.Result = Nntp.Results.None
                Job.Message = Run.Text
            End If
        Else
            Job.Result = Result
            Job.Message = Strings.Result(Result)
        End If
        Job.Ended = Now
        Job.State = JobItem.States.Done
        RaiseEvent JobCompleted(Me, Job)
        Dispatch()
    End Sub

    Private Shared Function Success(ByVal Command As JobItem.Commands, ByVal Result As Nntp.Results) As Boolean
        Select Case Command
            Case JobItem.Commands.List : Return Result = Nntp.Results.List
            Case JobItem.Commands.Group : Return Result = Nntp.Results.GroupSelected
            Case JobItem.Commands.Xover : Return Result = Nntp.Results.Xover
            Case JobItem.Commands.Xpat : Return Result = Nntp.Results.Xpat
            Case JobItem.Commands.Article : Return Result = Nntp.Results.Article
            Case JobItem.Commands.Post : Return Result = Nntp.Results.Posted
        End Select
        Return False
    End Function

    ''' <summary>
    ''' LIST: every newsgroup into DB.Newsgroup (a known one takes the new count), and the number
    ''' range into that server's servergroups.
    ''' </summary>
    Private Sub UpdateNewsgroups(ByVal Run As Outcome)
        Dim ranges As New Dictionary(Of String, Nntp.ListItem)(StringComparer.OrdinalIgnoreCase)
        For Each item As Nntp.ListItem In Run.List
            DB.Newsgroup.Add(New NewsgroupItem(item))
            ranges(item.Name) = item
        Next
        For Each servergroup As ServergroupItem In DB.Servergroup
            Dim item As Nntp.ListItem = Nothing
            If String.Equals(servergroup.Server, Run.Used.Host, StringComparison.OrdinalIgnoreCase) AndAlso ranges.TryGetValue(servergroup.Newsgroup, item) Then
                servergroup.First = item.First
                servergroup.Last = item.Last
            End If
        Next
        Dim server As ServerItem = FindServer(Run.Used.Host)
        If server IsNot Nothing Then server.Updated = Now
    End Sub

    ''' <summary>
    ''' GROUP: the servergroup's number range. XOVER also files the headers into the newsgroup's
    ''' article list and moves the pointer past them.
    ''' </summary>
    Private Sub UpdateServergroup(ByVal Run As Outcome, ByVal Headers As Boolean)
        Dim servergroup As ServergroupItem = DB.Servergroup(Run.Used.Servergroup)
        If servergroup Is Nothing Then Exit Sub
        servergroup.First = Run.Group.First
        servergroup.Last = Run.Group.Last
        If Not Headers Then Exit Sub

        Dim articles As ArticleList = DB.Articles.Open(servergroup.Newsgroup)
        For Each header As Nntp.XoverItem In Run.Xover
            AddHeader(articles, servergroup.Id, header)
        Next
        DB.Articles.Close(servergroup.Newsgroup)
        servergroup.Pointer = Run.Group.Last + 1
        servergroup.Updated = Now
    End Sub

    ''' <summary>
    ''' Files one XOVER line. The parts of a multi-part post, counted as (3/10) at the end of the
    ''' subject, become one article keyed by subject and author, whose Source gets one place per
    ''' part and servergroup; any other article is keyed by its message-id, so the same article
    ''' on two servers is one article with two places.
    ''' </summary>
    Friend Shared Sub AddHeader(ByVal Articles As ArticleList, ByVal ServergroupId As Integer, ByVal Header As Nntp.XoverItem)
        Dim subject As New Subject(Header.Subject)
        Dim author As New Author(Header.From)
        Dim id As Integer
        If subject.PartCount > 1 Then
            id = Crc.FromString(subject.Text & ControlChars.Tab & author.Text)
        Else
            id = Crc.FromString(Header.MessageId)
        End If
        Dim place() As Integer = {subject.PartIndex, 0, -ServergroupId, Header.Number}

        Dim item As ArticleItem = Articles(id)
        If item Is Nothing Then
            item = Articles.Add(id, Header.Subject, Header.Bytes, Header.Date, author.Name, author.Email, subject.PartCount)
            item.Source = New Source(place)
            Exit Sub
        End If

        Dim places As New List(Of Integer)(item.Source.ToArray)
        Dim newPart As Boolean = True
        For i As Integer = 0 To places.Count - 4 Step 4
            If places(i + 2) = place(2) AndAlso places(i + 3) = place(3) Then Exit Sub
            If places(i) = place(0) Then newPart = False
        Next
        places.AddRange(place)
        Dim size As Long = item.Size
        If newPart Then size += Header.Bytes
        Dim issue As Date = item.Issue
        If Header.Date <> Nothing AndAlso (issue = Nothing OrElse Header.Date < issue) Then issue = Header.Date
        Dim read As Boolean = item.Read, highlite As Boolean = item.Highlite
        item = Articles.Add(id, Header.Subject, size, issue, item.Name, item.Email, Math.Max(item.Parts, subject.PartCount))
        item.Source = New Source(places.ToArray)
        item.Read = read
        item.Highlite = highlite
    End Sub

#End Region

#Region "Work (connection thread)"

    Private Sub Work(ByVal Slot As ConnectionItem, ByVal Job As JobItem, ByVal Plan As List(Of List(Of Candidate)))
        Dim tag As JobTag = DirectCast(Job.Tag, JobTag)
        Dim run As New Outcome
        Dim result As Nntp.Results = Nntp.Results.None
        Dim parts As Integer
        Try
            For part As Integer = 1 To Plan.Count
                result = DoStep(Slot, Job, Plan(part - 1), run)
                If Not Success(Job.Command, result) OrElse Slot.Aborted Then Exit For
                If Job.Command = JobItem.Commands.Article Then
                    tag.Part = part
                    tag.PrevFile = tag.TempFile
                    tag.TempFile = IO.Path.Combine(If(Folders.Temporary, IO.Path.GetTempPath), tag.Id.ToString & "." & Job.Index.ToString & "." & part.ToString & ".tmp")
                    If IO.File.Exists(tag.TempFile) Then IO.File.Delete(tag.TempFile)
                    If part = 1 Then parts = ExpectedParts(Slot.Nntp.ArticleData.Items)
                    OnWindow(Sub() If Job.State = JobItem.States.Running Then RaiseEvent ArticleReceived(Me, Job), True)
                End If
            Next
            ' A post counted as (1/5) whose last parts have no place is not complete.
            If Job.Command = JobItem.Commands.Article AndAlso Success(Job.Command, result) AndAlso parts > Plan.Count Then result = Nntp.Results.ArticleNotFound
        Catch ex As Exception
            result = Nntp.Results.Other
            run.Text = ex.Message
        End Try
        OnWindow(Sub() Finish(Slot, Job, result, run), False)
    End Sub

    ''' <summary>
    ''' Tries one step at each of its places until one succeeds; the last reply is returned.
    ''' </summary>
    Private Function DoStep(ByVal Slot As ConnectionItem, ByVal Job As JobItem, ByVal Places As List(Of Candidate), ByVal Run As Outcome) As Nntp.Results
        Dim nntp As Nntp = Slot.Nntp
        Dim tag As JobTag = DirectCast(Job.Tag, JobTag)
        Dim result As Nntp.Results = Nntp.Results.NotConnected
        For Each place As Candidate In Places
            If Slot.Aborted OrElse Job.State <> JobItem.States.Running Then Exit For
            If Run.FailedServers.Contains(place.Host) OrElse (place.Account IsNot Nothing AndAlso Run.FailedAccounts.Contains(place.Account)) Then Continue For

            result = Prepare(Slot, place, Job.Command <> JobItem.Commands.Article)
            ' Only Prepare keeps track of the selected group.
            If Job.Command <> JobItem.Commands.Article Then Slot.Group = Nothing
            If result = Nntp.Results.None Then
                Job.Mark = nntp.ConnectData.Received
                Job.Live = True
                Select Case Job.Command
                    Case JobItem.Commands.List
                        result = nntp.DoList()
                        Run.List = nntp.ListData
                    Case JobItem.Commands.Group
                        result = nntp.DoGroup(place.Newsgroup)
                    Case JobItem.Commands.Xover
                        result = nntp.DoGroup(place.Newsgroup)
                        If result = Nntp.Results.GroupSelected Then result = Xover(nntp, place, Run)
                    Case JobItem.Commands.Xpat
                        result = nntp.DoGroup(place.Newsgroup)
                        If result = Nntp.Results.GroupSelected Then result = nntp.DoXpat(tag.Header, nntp.GroupData.First, nntp.GroupData.Last, tag.Pattern)
                    Case JobItem.Commands.Article
                        result = nntp.DoArticle(place.Number, Nntp.Segments.Article)
                    Case JobItem.Commands.Post
                        result = nntp.DoPost(tag.Lines)
                End Select
                Job.ReceivedDone += Math.Max(0, nntp.ConnectData.Received - Job.Mark)
                Job.Live = False
                If result = Nntp.Results.GroupSelected OrElse result = Nntp.Results.Xover Then Run.Group = nntp.GroupData
                If nntp.State = Nntp.States.Disconnected Then Slot.Host = Nothing
            End If

            If Success(Job.Command, result) Then
                Run.Used = place
                Run.Text = nntp.LastMessage
                Return result
            End If
            If Slot.Aborted Then Exit For
            Select Case result
                Case Nntp.Results.ArticleNotFound, Nntp.Results.BadArticleNumber, Nntp.Results.NoSuchNewsgroup, Nntp.Results.PostingNotAllowed
                Case Nntp.Results.PostingFailed
                    Return result
                Case Nntp.Results.AuthOriginal, Nntp.Results.AuthOriginalRejected, Nntp.Results.AuthSimple, Nntp.Results.AuthSimpleRejected, Nntp.Results.DownloadLimitExceeded
                    If place.Account IsNot Nothing Then Run.FailedAccounts.Add(place.Account)
                    Slot.Nntp.Close()
                    Slot.Host = Nothing
                Case Else
                    Run.FailedServers.Add(place.Host)
                    Slot.Nntp.Close()
                    Slot.Host = Nothing
            End Select
        Next
        Return result
    End Function

    ''' <summary>
    ''' Connects the slot to the place's server and account, unless it is there already, and
    ''' selects the newsgroup for an article. None when ready.
    ''' </summary>
    Private Function Prepare(ByVal Slot As ConnectionItem, ByVal Place As Candidate, ByVal NoGroup As Boolean) As Nntp.Results
        Dim nntp As Nntp = Slot.Nntp
        If nntp.State = Nntp.States.Disconnected OrElse Slot.Host Is Nothing OrElse Not String.Equals(Slot.Host, Place.Host, StringComparison.OrdinalIgnoreCase) OrElse Slot.Username <> Place.Username Then
            If nntp.State <> Nntp.States.Disconnected Then nntp.DoQuit()
            Slot.Host = Nothing
            Slot.Group = Nothing
            Dim result As Nntp.Results = nntp.DoConnect(Place.Host, Place.Port, Place.Username, Place.Password)
            If result <> Nntp.Results.Posting AndAlso result <> Nntp.Results.NoPosting Then Return result
            Slot.Host = Place.Host
            Slot.Username = Place.Username
        End If
        If Not NoGroup AndAlso Place.Newsgroup IsNot Nothing AndAlso Slot.Group <> Place.Newsgroup Then
            Dim result As Nntp.Results = nntp.DoGroup(Place.Newsgroup)
            If result <> Nntp.Results.GroupSelected Then Return result
            Slot.Group = Place.Newsgroup
        End If
        Return Nntp.Results.None
    End Function

    ''' <summary>
    ''' The part count of the subject of an article's lines, such as 5 for "name" (1/5).
    ''' </summary>
    Private Shared Function ExpectedParts(ByVal Lines As List(Of String)) As Integer
        For Each line As String In Lines
            If line = String.Empty Then Exit For
            If line.StartsWith("Subject:", StringComparison.OrdinalIgnoreCase) Then Return New Subject(line.Substring(8)).PartCount
        Next
        Return 1
    End Function

    ''' <summary>
    ''' Fetches the headers from the servergroup's pointer to the group's last article, in pieces.
    ''' </summary>
    Private Function Xover(ByVal Nntp As Nntp, ByVal Place As Candidate, ByVal Run As Outcome) As Nntp.Results
        Const Piece As Integer = 10000
        Dim group As Nntp.GroupInfo = Nntp.GroupData
        Dim first As Integer = Math.Max(Place.Pointer, group.First)
        Do While first <= group.Last
            Dim last As Integer = CInt(Math.Min(CLng(first) + Piece - 1, group.Last))
            Dim result As Nntp.Results = Nntp.DoXover(first, last)
            If result <> Nntp.Results.Xover Then Return result
            Run.Xover.AddRange(Nntp.XoverData)
            first = last + 1
        Loop
        Nntp.GroupData = group
        Return Nntp.Results.Xover
    End Function

    ''' <summary>
    ''' Runs an action on the window's thread (waiting for it when Wait), or under the lock when
    ''' the Manager was made on a thread without one.
    ''' </summary>
    Private Sub OnWindow(ByVal Action As Action, ByVal Wait As Boolean)
        Dim locked As SendOrPostCallback = Sub(o)
                                                SyncLock Gate
                                                    Action()
                                                End SyncLock
                                            End Sub
        If Context Is Nothing Then
            locked(Nothing)
        ElseIf Wait Then
            Context.Send(locked, Nothing)
        Else
            Context.Post(locked, Nothing)
        End If
    End Sub

#End Region

End Class
