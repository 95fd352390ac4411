Imports System.Reflection
Imports System.Windows.Forms
Imports Garviza.Common

''' <summary>
''' The main window's lists: what Enter, Close and the keys walk through, how articles are
''' grouped, what Quit keeps for the next start. Each window starts on a database folder of its
''' own (the application data folder is moved into a temporary one).
''' </summary>
<Collection("Database")>
Public Class MainFormTests
    Implements IDisposable

    Private ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), "altavik-main-" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Temp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The tray icon goes first, so no balloon is left for the finalizer to close.
        For Each Form As MainForm In Forms
            If Form.IsDisposed Then Continue For
            DirectCast(Member(Form, "Nfi"), NotifyIcon).Visible = False
            Form.Dispose()
        Next
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
        For Each d In Directory.GetDirectories(Path.GetTempPath, Path.GetFileName(Temp) & "*")
            Directory.Delete(d, True)
        Next
    End Sub

    Private ReadOnly Forms As New List(Of MainForm)

    Private Function Start() As MainForm
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Temp)
        Dim Form As New MainForm
        Forms.Add(Form)
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Private Shared Function Member(ByVal Form As MainForm, ByVal Name As String) As Object
        Dim Field As FieldInfo = GetType(MainForm).GetField(Name, Flags)
        If Field IsNot Nothing Then Return Field.GetValue(Form)
        Return GetType(MainForm).GetProperty(Name, Flags).GetValue(Form, Nothing)
    End Function

    Private Shared Function Run(ByVal Form As MainForm, ByVal Name As String, ByVal ParamArray Args As Object()) As Object
        Return GetType(MainForm).GetMethod(Name, Flags).Invoke(Form, Args)
    End Function

    Private Shared Sub Click(ByVal Form As MainForm, ByVal Handler As String)
        Run(Form, Handler, Form, EventArgs.Empty)
    End Sub

    Private Shared Sub Key(ByVal Form As MainForm, ByVal Code As Keys)
        Run(Form, "MainForm_KeyDown", Form, New KeyEventArgs(Code))
    End Sub

    Private Shared Function Grid(ByVal Form As MainForm) As FastGrid
        Return DirectCast(Member(Form, "Fgr"), FastGrid)
    End Function

    Private Shared Function Column(ByVal Form As MainForm, ByVal Name As String) As String()
        Return Grid(Form).Rows.Select(Function(r) CStr(r.Value(Name))).ToArray
    End Function

    Private Const Nzb As String = "<?xml version=""1.0"" encoding=""iso-8859-1"" ?>" & vbLf &
        "<nzb xmlns=""http://www.newzbin.com/DTD/2003/nzb"">" & vbLf &
        " <file poster=""Joe &lt;joe@example.invalid&gt;"" date=""1700000000"" subject=""Holiday - &quot;beach.jpg&quot; yEnc (1/2)"">" & vbLf &
        "  <groups><group>alt.binaries.test</group></groups>" & vbLf &
        "  <segments><segment bytes=""1000"" number=""1"">a1@example.invalid</segment><segment bytes=""500"" number=""2"">a2@example.invalid</segment></segments>" & vbLf &
        " </file>" & vbLf &
        " <file poster=""Joe &lt;joe@example.invalid&gt;"" date=""1700000000"" subject=""Holiday - &quot;notes.txt&quot; yEnc (1/1)"">" & vbLf &
        "  <groups><group>alt.binaries.test</group></groups>" & vbLf &
        "  <segments><segment bytes=""200"" number=""1"">b1@example.invalid</segment></segments>" & vbLf &
        " </file>" & vbLf &
        "</nzb>"

    ''' <summary>
    ''' An opened NZB shows in the NZB view; Enter lists its files, Close goes back to it. An NZB
    ''' that cannot be read adds nothing and says so, so "delete afterwards" keeps it.
    ''' </summary>
    <Fact>
    Public Sub EnterAndCloseWalkIntoAnNzbAndBack()
        Dim Form As MainForm = Start()
        Dim Filename As String = Path.Combine(Temp, "holiday.nzb")
        File.WriteAllText(Filename, Nzb)
        Assert.True(Form.NzbOpen(Filename))
        Assert.Equal(Views.Nzb, Member(Form, "View"))
        Assert.True(DirectCast(Member(Form, "tsmWindowNzb"), ToolStripMenuItem).Checked)
        Assert.Equal({"Holiday - ""beach.jpg"""}, Column(Form, "Title"))

        Click(Form, "tsmGotoEnter_Click")
        Assert.Equal(Lists.NzbFile, Member(Form, "List"))
        Assert.Equal(2, Grid(Form).Rows.Count)

        Click(Form, "tsmGotoClose_Click")
        Assert.Equal(Lists.NzbDownload, Member(Form, "List"))
        Assert.Equal("Holiday - ""beach.jpg""", Grid(Form).CurrentRow.Value("Title"))

        Using Answer As Timer = MessageCloser()
            Assert.False(Form.NzbOpen(Path.Combine(Temp, "missing.nzb")))
        End Using
        Assert.Equal(1, Grid(Form).Rows.Count)
    End Sub

    ''' <summary>
    ''' Group by works in the Newsgroup view that is shown (not the one saved at the last quit):
    ''' series group the parts of a post; Enter lists a group's articles, Close goes back to it.
    ''' Read articles show only with View > All.
    ''' </summary>
    <Fact>
    Public Sub GroupsFollowTheShownViewAndEnterListsTheirArticles()
        Dim Form As MainForm = Start()
        Dim Articles As ArticleList = DB.Articles.Open("alt.binaries.test")
        Articles.Add(1, """movie.part01.rar"" yEnc (1/3)", 3000, Now, "Poster", "p@example.invalid", 3)
        Articles.Add(2, """movie.part02.rar"" yEnc (1/3)", 3000, Now, "Poster", "p@example.invalid", 3)
        Articles.Add(3, """song.mp3"" yEnc (1/1)", 1000, Now, "Poster", "p@example.invalid", 1)
        Articles.Add(4, """old.mp3"" yEnc (1/1)", 1000, Now, "Poster", "p@example.invalid", 1).Read = True
        Form.Article = Articles
        GetType(MainForm).GetField("CurrentNewsgroup", Flags).SetValue(Form, "alt.binaries.test")
        Setting.Main.Layout.View = Views.Server
        Setting.Main.List.All(Lists.Group) = False
        Setting.Main.List.Criteria(Lists.Article) = "movie"
        Run(Form, "ShowView", Views.Newsgroup)
        GetType(MainForm).GetProperty("List", Flags).SetValue(Form, Lists.Group, Nothing)
        Dim Criteria As Control = DirectCast(Member(Form, "Criteria"), Control)

        Run(Form, "GroupBy", GroupBys.Series)
        Assert.True(DirectCast(Member(Form, "tsmViewGroupBy"), ToolStripMenuItem).Enabled)
        Assert.Equal({"movie", "song"}, Column(Form, "Group").OrderBy(Function(s) s).ToArray)

        Click(Form, "tsmViewAll_Click")
        Assert.Equal({"movie", "old", "song"}, Column(Form, "Group").OrderBy(Function(s) s).ToArray)
        Criteria.Text = "so"
        Run(Form, "CriteriaSearchNow")
        Assert.Equal({"song"}, Column(Form, "Group"))
        Criteria.Text = ""
        Run(Form, "CriteriaSearchNow")

        Grid(Form).CurrentRow = Grid(Form).FindFirst("movie", "Group")
        Click(Form, "tsmGotoEnter_Click")
        Assert.Equal(Lists.Article, Member(Form, "List"))
        Assert.Equal(2, Grid(Form).Rows.Count)
        Assert.Equal("movie", Criteria.Text)

        Click(Form, "tsmGotoClose_Click")
        Assert.Equal(Lists.Group, Member(Form, "List"))
        Assert.Equal("movie", Grid(Form).CurrentRow.Value("Group"))
        Assert.Equal("", Criteria.Text)
        Setting.Main.List.Criteria(Lists.Article) = Nothing
        Setting.Main.List.All(Lists.Group) = False
        Setting.Main.List.GroupBy = GroupBys.None
    End Sub

    ''' <summary>
    ''' In the Search view the box's button searches the local headers with the criteria, or a web
    ''' provider; Save keeps a web result as an NZB download.
    ''' </summary>
    <Fact>
    Public Sub TheSearchButtonChoosesTheLocalHeadersOrAWebProviderAndSaveKeepsAResultAsNzb()
        Using Web As New WebServer
            Try
                Dim Form As MainForm = Start()
                DB.Server.Add("news.example")
                Dim Group As ServergroupItem = DB.Servergroup.Add("news.example", "alt.binaries.test")
                Dim Articles As ArticleList = DB.Articles.Open("alt.binaries.test")
                For Each Title In {"Holiday photos", "Holiday draft", "Work notes"}
                    Articles.Add(Crc.FromString(Title), Title, 1000, Now, "Joe", "", 1).Source = New Source({0, 0, -Group.Id, 1})
                Next
                DB.Articles.Close("alt.binaries.test")
                Run(Form, "ShowView", Views.Search)
                Dim Criteria = DirectCast(Member(Form, "Criteria"), Control)
                Criteria.Text = "holiday -draft"
                Click(Form, "Criteria_ButtonClick")
                Dim Sources = DirectCast(Member(Form, "CriteriaSources"), ContextMenuStrip)
                Sources.Items(0).PerformClick()
                Assert.Equal({"Holiday photos"}, Column(Form, "Subject"))

                Criteria.Text = "Linux"
                Click(Form, "Criteria_ButtonClick")
                Assert.Equal("Binsearch", Sources.Items(1).Text)
                Sources.Items(1).PerformClick()
                Assert.Equal(1, Setting.Main.Search.Source)
                Assert.NotEmpty(Column(Form, "Subject"))
                Assert.All(Column(Form, "Subject"), Sub(s) Assert.Contains("linux", s, StringComparison.OrdinalIgnoreCase))

                Dim Subject = Column(Form, "Subject")(0)
                Grid(Form).CurrentRow = Grid(Form).Rows(0)
                Click(Form, "tsmFileSave_Click")
                Assert.NotEmpty(DB.Nzb(Subject).Files)
                ' Read, it is left out of the next search for the same text.
                Sources.Items(1).PerformClick()
                Assert.DoesNotContain(Subject, Column(Form, "Subject"))
            Finally
                Setting.Main.Search.Source = 0
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Through the news stand-in: File > Save decodes a three-part yEnc article into the download
    ''' folder and leaves the name of the message browsed meanwhile; a part that cannot be added to
    ''' the file fails the download; a single-part one saves each of its attachments with its own
    ''' bytes, a post ends at 100%.
    ''' </summary>
    <Fact>
    Public Sub SaveDownloadsAndDecodesArticlesAndAPostEndsAtFullProgress()
        Dim Previous As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Dim Down As String = Setting.Options.Behavior.DownloadFolder
        Using Server As New NewsServer("")
            Try
                ' As in the program, the Manager's events come back on the window's thread.
                Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
                Dim Data(49999) As Byte
                Call New Random(3).NextBytes(Data)
                File.WriteAllBytes(Path.Combine(Temp, "holiday.bin"), Data)
                Server.PostFile(Path.Combine(Temp, "holiday.bin"), 20000, "")
                Dim Form As MainForm = Start()
                DB.Server.Add("127.0.0.1").Port = Server.Port
                Run(Form, "RegisterServers")
                Dim Job = DirectCast(Run(Form, "NewsJob", Manager.JobItem.Commands.Xover, Nothing, DB.Servergroup.Add("127.0.0.1", "alt.binaries.test").Id), Manager.JobItem)
                Run(Form, "ManagerStart")
                WaitFor(Function() Job.State = Manager.JobItem.States.Done)
                Setting.Options.Behavior.DownloadFolder = Path.Combine(Temp, "down")
                Directory.CreateDirectory(Setting.Options.Behavior.DownloadFolder)
                Run(Form, "ShowView", Views.Newsgroup)
                Run(Form, "OpenNewsgroup", "alt.binaries.test")
                Click(Form, "tsmViewRefresh_Click")
                Grid(Form).CurrentRow = Grid(Form).Rows.Single
                Dim Browsed As New Message(New List(Of String) From {"Subject: photo", "", "=ybegin line=128 size=1 name=photo.png", "+", "=yend size=1"})
                DirectCast(Member(Form, "Browsing"), MainForm.BrowsingItem).Message = Browsed
                Click(Form, "tsmFileSave_Click")
                Dim Jobs As Manager.JobsHandler = DirectCast(Member(Form, "Manager"), Manager).Jobs
                WaitFor(Function() Jobs.Pending = 0)
                Assert.Equal(Data, File.ReadAllBytes(Path.Combine(Temp, "down", "holiday.bin")))
                ' Each part's CRC checked out.
                Assert.Equal(Nntp.Results.Article, Jobs.Last.Result)
                Assert.Equal("photo.png", Browsed.Bodies(0).Name)

                ' The growing file of the first part is kept from the second: a folder in its place.
                Dim Blocked As String = Nothing
                AddHandler DirectCast(Member(Form, "Manager"), Manager).ArticleReceived, Sub(sender As Manager, Received As Manager.JobItem)
                                                                                             If Received.Tag.Id <> 3 OrElse Received.Tag.Part <> 1 Then Exit Sub
                                                                                             Blocked = Received.Tag.TempFile
                                                                                             File.Delete(Blocked)
                                                                                             Directory.CreateDirectory(Blocked)
                                                                                         End Sub
                Dim Group As Integer = DB.Servergroup.Add("127.0.0.1", "alt.binaries.test").Id
                Job = Form.ArticleQueue(3, "holiday", New Source({1, 0, -Group, 1, 2, 0, -Group, 2, 3, 0, -Group, 3}), Priorities.Normal, 50000, Now, Temp)
                WaitFor(Function() Job.State = Manager.JobItem.States.Done)
                Directory.Delete(Blocked)
                Assert.Equal(Nntp.Results.Other, Job.Result)

                Dim Yenc = Function(Name As String, Text As String) "=ybegin line=128 size=" & Text.Length & " name=" & Name & vbLf & New String(Text.Select(Function(c) ChrW(AscW(c) + 42)).ToArray) & vbLf & "=yend size=" & Text.Length & vbLf
                File.WriteAllText(Path.Combine(Server.Spool, "alt.binaries.test", "4"), "Subject: two files" & vbLf & vbLf & "Here they are." & vbLf & Yenc("one.txt", "first file") & vbLf & "One more." & vbLf & Yenc("two.txt", "second file"), System.Text.Encoding.GetEncoding(28591))
                Job = Form.ArticleQueue(1, "two files", New Source({1, 0, -DB.Servergroup.Add("127.0.0.1", "alt.binaries.test").Id, 4}), Priorities.Normal, 100, Now, Temp)
                WaitFor(Function() Job.State = Manager.JobItem.States.Done)
                Assert.Equal("first file", File.ReadAllText(Path.Combine(Temp, "one.txt")))
                Assert.Equal("second file", File.ReadAllText(Path.Combine(Temp, "two.txt")))

                Dim Lines As New List(Of String) From {"From: Joe <joe@example.invalid>", "Newsgroups: alt.test", "Subject: hello", "", "hello there"}
                Job = Jobs.Add(Manager.JobItem.Commands.Post, Priorities.Normal, New JobTag With {.Lines = Lines, .Size = Lines.Sum(Function(l) l.Length + 2)})
                WaitFor(Function() Job.State = Manager.JobItem.States.Done)
                Setting.Main.List.All(Lists.Queue) = True
                Run(Form, "ShowView", Views.Queue)
                Assert.Equal("100%", Grid(Form).Rows.Single(Function(r) r.Tag Is Job).Value("Progress"))
            Finally
                Setting.Main.List.All(Lists.Queue) = False
                Setting.Options.Behavior.DownloadFolder = Down
                Threading.SynchronizationContext.SetSynchronizationContext(Previous)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A download cancelled while it runs is not offered by News > Retry failed articles; an
    ''' article the server does not have is.
    ''' </summary>
    <Fact>
    Public Sub RetryOffersTheFailedArticlesButNotACancelledOne()
        Dim Previous As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Using Server As New NewsServer(""), Answer As Timer = MessageCloser()
            Try
                Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
                Dim Data(49999) As Byte
                File.WriteAllBytes(Path.Combine(Temp, "holiday.bin"), Data)
                Server.PostFile(Path.Combine(Temp, "holiday.bin"), 20000, "")
                Dim Form As MainForm = Start()
                DB.Server.Add("127.0.0.1").Port = Server.Port
                Run(Form, "RegisterServers")
                Run(Form, "ManagerStart")
                Dim Group As Integer = DB.Servergroup.Add("127.0.0.1", "alt.binaries.test").Id
                ' As Edit > Delete in the Queue view, while the second part comes in.
                AddHandler DirectCast(Member(Form, "Manager"), Manager).ArticleReceived, Sub(sender As Manager, Received As Manager.JobItem) If Received.Tag.Part = 2 Then Run(Form, "QueueCancel", Received)
                Dim Job As Manager.JobItem = Form.ArticleQueue(1, "holiday", New Source({1, 0, -Group, 1, 2, 0, -Group, 2, 3, 0, -Group, 3}), Priorities.Normal, 50000, Now, Temp)
                WaitFor(Function() Job.Result = Nntp.Results.Closed)
                Click(Form, "tsmNewsRetryFailedArticles_Click")
                Assert.Equal("There are no failed articles.", Asked)

                Job = Form.ArticleQueue(2, "missing", New Source({1, 0, -Group, 99}), Priorities.Normal, 100, Now, Temp)
                WaitFor(Function() Job.State = Manager.JobItem.States.Done)
                Click(Form, "tsmNewsRetryFailedArticles_Click")
                Assert.Equal("Do you want to retry 1 failed articles?", Asked)
            Finally
                Threading.SynchronizationContext.SetSynchronizationContext(Previous)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The criteria text leaves the servers and jobs it names in the Server and Queue lists; an
    ''' empty box shows them all.
    ''' </summary>
    <Fact>
    Public Sub TheCriteriaFilterTheServerAndQueueLists()
        Dim Form As MainForm = Start()
        Dim Criteria As Control = DirectCast(Member(Form, "Criteria"), Control)
        DB.Server.Add("news.example.invalid")
        DB.Server.Add("reader.example.invalid")
        Run(Form, "ShowView", Views.Server)
        Criteria.Text = "reader"
        Run(Form, "CriteriaSearchNow")
        Assert.Equal({"reader.example.invalid"}, Column(Form, "Server"))
        Criteria.Text = ""
        Run(Form, "CriteriaSearchNow")
        Assert.Equal(2, Grid(Form).Rows.Count)

        Dim Jobs As Manager.JobsHandler = DirectCast(Member(Form, "Manager"), Manager).Jobs
        Jobs.Add(Manager.JobItem.Commands.List, Priorities.Normal, New JobTag With {.Server = "news.example.invalid"})
        Jobs.Add(Manager.JobItem.Commands.List, Priorities.Normal, New JobTag With {.Server = "reader.example.invalid"})
        Try
            Setting.Main.List.All(Lists.Queue) = True
            Run(Form, "ShowView", Views.Queue)
            Criteria.Text = "news"
            Run(Form, "CriteriaSearchNow")
            Assert.Equal({"List news.example.invalid"}, Column(Form, "Description"))
        Finally
            Setting.Main.List.All(Lists.Queue) = False
            Setting.Main.List.Criteria(Lists.Queue) = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Edit > Delete: a server takes only its own unfinished jobs with it, and no later job goes
    ''' to it; "Library" removes a Library entry and leaves its file, though the browser shows it.
    ''' </summary>
    <Fact>
    Public Sub EditDeleteRemovesOnlyWhatWasChosen()
        Dim Form As MainForm = Start()
        DB.Server.Add("news.example.invalid")
        DB.Server.Add("reader.example.invalid")
        Run(Form, "RegisterServers")
        Dim Jobs As Manager.JobItem() = {Run(Form, "NewsJob", Manager.JobItem.Commands.List, "news.example.invalid", 0),
            Run(Form, "NewsJob", Manager.JobItem.Commands.List, "reader.example.invalid", 0),
            Run(Form, "NewsJob", Manager.JobItem.Commands.Xover, Nothing, DB.Servergroup.Add("news.example.invalid", "alt.test").Id),
            Run(Form, "NewsJob", Manager.JobItem.Commands.Xover, Nothing, DB.Servergroup.Add("reader.example.invalid", "alt.test").Id)}.Cast(Of Manager.JobItem).ToArray
        Run(Form, "ShowView", Views.Server)
        Grid(Form).CurrentRow = Grid(Form).FindFirst("news.example.invalid", "Server")
        Using Answer As Timer = MessageCloser("Yes")
            Click(Form, "tsmEditDelete_Click")
        End Using
        Assert.Equal({Manager.JobItem.States.Cancelled, Manager.JobItem.States.Queued, Manager.JobItem.States.Cancelled, Manager.JobItem.States.Queued}, Jobs.Select(Function(j) j.State).ToArray)
        Assert.Equal({"reader.example.invalid"}, DirectCast(Member(Form, "Manager"), Manager).Servers.Select(Function(s) s.Host))

        Dim Notes As String = Path.Combine(Temp, "notes.txt")
        File.WriteAllText(Notes, "kept")
        DB.Library.Add(Notes)
        Run(Form, "ShowView", Views.Library)
        Key(Form, Keys.Home)
        Assert.Equal(Notes, DirectCast(Member(Form, "Browser"), Browser).Filename)
        Using Answer As Timer = MessageCloser("Library")
            Click(Form, "tsmEditDelete_Click")
        End Using
        Assert.True(File.Exists(Notes))
        Assert.Equal(0, DB.Library.Count)
    End Sub

    ''' <summary>The text of the last message the program showed.</summary>
    Private Asked As String

    ''' <summary>
    ''' Closes each message the program shows, which answers its last button (or clicks the button
    ''' Choice), and keeps its text in Asked.
    ''' </summary>
    Private Function MessageCloser(Optional ByVal Choice As String = Nothing) As Timer
        Dim Answer As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler Answer.Tick, Sub()
                                    For Each f In Application.OpenForms.OfType(Of MessageForm).ToList
                                        Asked = f.Controls.Find("labText", True)(0).Text
                                        If Choice Is Nothing Then f.Close() Else f.Controls.Find("flpButtons", True)(0).Controls.OfType(Of Button).First(Function(b) b.Text = Choice).PerformClick()
                                    Next
                                End Sub
        Return Answer
    End Function

    Private Shared Sub WaitFor(ByVal Done As Func(Of Boolean))
        Dim Ends As Date = Now.AddSeconds(30)
        Do Until Done() OrElse Now > Ends
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' A picture chosen in the Manager shows in the Browser pane at the size the zoom asks.
    ''' </summary>
    <Fact>
    Public Sub APictureShowsInTheBrowserAndZooms()
        Dim Form As MainForm = Start()
        File.WriteAllText(Path.Combine(Temp, "a.txt"), "a")
        Using Picture As New Bitmap(40, 30)
            Picture.Save(Path.Combine(Temp, "beach.png"), Imaging.ImageFormat.Png)
        End Using
        Run(Form, "ShowView", Views.Manager)
        DirectCast(Member(Form, "Psl"), PathSelector).Path = Temp
        Key(Form, Keys.End)
        Dim Pane As Browser = DirectCast(Member(Form, "Browser"), Browser)
        Assert.Equal(Browser.Types.Picture, Pane.Type)
        Click(Form, "tsmBrowser200_Click")
        Assert.Equal(New Size(80, 60), Pane.Controls.Find("picPicture", True)(0).Size)
        Click(Form, "tsmBrowserSmaller_Click")
        Assert.Equal(New Size(64, 48), Pane.Controls.Find("picPicture", True)(0).Size)
    End Sub

    ''' <summary>
    ''' In the Manager the keys move the current row; Enter opens a folder, Back returns to the
    ''' folder above with the one left as the current row. Go to > Location lands on a Library file.
    ''' </summary>
    <Fact>
    Public Sub KeysMoveTheRowAndWalkTheManagersFolders()
        Dim Form As MainForm = Start()
        Dim Folder As String = Path.Combine(Temp, "files")
        Dim Photos As String = Path.Combine(Folder, "photos")
        Directory.CreateDirectory(Path.Combine(Folder, "album"))
        Directory.CreateDirectory(Photos)
        File.WriteAllText(Path.Combine(Photos, "w.txt"), "w")
        File.WriteAllText(Path.Combine(Photos, "x.txt"), "x")
        File.WriteAllText(Path.Combine(Folder, "a.txt"), "a")
        File.WriteAllText(Path.Combine(Folder, "b.txt"), "b")
        Run(Form, "ShowView", Views.Manager)
        DirectCast(Member(Form, "Psl"), PathSelector).Path = Folder
        Assert.Equal({"album", "photos", "a.txt", "b.txt"}, Column(Form, "File"))

        Key(Form, Keys.End)
        Assert.Equal(3, Grid(Form).CurrentRow.Index)
        Key(Form, Keys.Home)
        Assert.Equal(0, Grid(Form).CurrentRow.Index)

        Key(Form, Keys.Down)
        Key(Form, Keys.Return)
        Assert.Equal(Photos, DirectCast(Member(Form, "Psl"), PathSelector).Path)
        Assert.Equal(2, Grid(Form).Rows.Count)

        Key(Form, Keys.Back)
        Assert.Equal(Folder, DirectCast(Member(Form, "Psl"), PathSelector).Path)
        Assert.Equal("photos", Grid(Form).CurrentRow.Value("File"))

        DB.Library.Add(Path.Combine(Photos, "x.txt"))
        Run(Form, "ShowView", Views.Library)
        Click(Form, "tsmGotoLocation_Click")
        Assert.Equal(Photos, DirectCast(Member(Form, "Psl"), PathSelector).Path)
        Assert.Equal("x.txt", Grid(Form).CurrentRow.Value("File"))
    End Sub

    ''' <summary>
    ''' What Quit saves comes back at the next start: view, layout, bars and the list's criteria.
    ''' </summary>
    <Fact>
    Public Sub QuitKeepsViewLayoutAndCriteriaForTheNextStart()
        Try
            Dim Form As MainForm = Start()
            Run(Form, "ShowView", Views.Queue)
            Click(Form, "tsmViewVertical_Click")
            Click(Form, "tsmViewFlip_Click")
            Click(Form, "tsmViewToolbar_Click")
            DirectCast(Member(Form, "Criteria"), Control).Text = "holiday"
            Run(Form, "CriteriaSearchNow")
            Run(Form, "Quit", False, False, False)
            Setting.Main.Layout.View = Views.Server
            Form = Start()
            Assert.Equal(Views.Queue, Member(Form, "View"))
            Assert.Equal(Orientation.Vertical, DirectCast(Member(Form, "spcBrowser"), System.Windows.Forms.SplitContainer).Orientation)
            Assert.True(DirectCast(Member(Form, "spcBrowser"), System.Windows.Forms.SplitContainer).Panel1.Contains(DirectCast(Member(Form, "Browser"), Control)))
            Assert.False(DirectCast(Member(Form, "tstMain"), ToolStrip).Visible)
            Assert.Equal("holiday", DirectCast(Member(Form, "Criteria"), Control).Text)
        Finally
            Setting.Main.Layout.ToolBarVisible = True
            Setting.Main.Layout.Split = 0
            Setting.Main.List.Criteria(Lists.Queue) = Nothing
            Setting.Save()
        End Try
    End Sub

    ''' <summary>
    ''' Without a registration no more than two download threads run.
    ''' </summary>
    <Fact>
    Public Sub AnUnregisteredCopyRunsTwoThreadsAtMost()
        Dim Form As MainForm = Start()
        Run(Form, "SetThreads", 5)
        Assert.Equal(2, DirectCast(Member(Form, "Manager"), Manager).Threads.Maximum)
        Assert.True(DirectCast(Member(Form, "tsmNewsThreads2"), ToolStripMenuItem).Checked)
        Assert.False(DirectCast(Member(Form, "tsmNewsThreads3"), ToolStripMenuItem).Enabled)
    End Sub

    ''' <summary>
    ''' Help > Update with a newer program at the update URL puts it in place of the running
    ''' program's file and keeps the old one aside.
    ''' </summary>
    <Fact>
    Public Sub HelpUpdatePutsTheNewerProgramInPlace()
        ' The running program is one made here, so that no built file is replaced.
        Dim Running As String = Program(Temp, "1.0")
        AppDomain.CurrentDomain.ExecuteAssembly(Running)
        Assert.Equal(Running, Assembly.GetEntryAssembly.Location)
        Dim Served As String = Program(Path.Combine(Temp, "files", "updates.example"), "2.0")
        Dim Newer As Byte() = File.ReadAllBytes(Served)
        ' Closing the question answers No: no restart.
        Using Web As New WebServer(Path.Combine(Temp, "files")), Answer As Timer = MessageCloser()
            Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
            Click(Start(), "tsmHelpUpdate_Click")
            Do While Asked Is Nothing
                Application.DoEvents()
            Loop
        End Using
        Assert.StartsWith("A new version", Asked)
        ' Mono answers the version of a loaded file from memory: its bytes tell the file's.
        Assert.Equal(Newer, File.ReadAllBytes(Running))
        Assert.Equal(1, AssemblyName.GetAssemblyName(Running & ".old").Version.Major)
    End Sub

    ''' <summary>An empty program of that version, saved in that folder as altavik.exe.</summary>
    Private Shared Function Program(ByVal Folder As String, ByVal Version As String) As String
        Directory.CreateDirectory(Folder)
        Dim Builder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("Update" & Version) With {.Version = New Version(Version)}, Emit.AssemblyBuilderAccess.Save, Folder)
        Dim Type = Builder.DefineDynamicModule("Update", "altavik.exe").DefineType("Program")
        Dim Main = Type.DefineMethod("Main", MethodAttributes.Static)
        Main.GetILGenerator.Emit(Emit.OpCodes.Ret)
        Type.CreateType()
        Builder.SetEntryPoint(Main)
        Builder.Save("altavik.exe")
        Return Path.GetFullPath(Path.Combine(Folder, "altavik.exe"))
    End Function

End Class
