''' <summary>
''' Setting and DB: what the lists hold is kept across DB.Save and a fresh DB.Load in the same
''' database folder. Each test works in a database folder of its own.
''' </summary>
<Collection("Database")>
Public Class StorageTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own GUID-named folder.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "altavik-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Collects the file names reported by DataError, in the order they were reported.
    ''' </summary>
    Private ReadOnly Damaged As New List(Of String)

    Public Sub New()
        ' Must come before DB.Load, which reads from this folder.
        Folders.Application = Folder
        ' Added before the load so that damage found during DB.Load is reported too.
        AddHandler DB.DataError, AddressOf OnDataError
        DB.Load()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removed so that loads in later tests do not add to this instance's list.
        RemoveHandler DB.DataError, AddressOf OnDataError
        ' Resets a shared setting that one test switches on.
        Setting.Database.KeepUnreadArticles = False
        ' Backslash paths make names, not folders, where Mono maps no paths.
        For Each d In Directory.GetDirectories(Path.GetTempPath, Path.GetFileName(Folder) & "*")
            Directory.Delete(d, True)
        Next
        For Each f In Directory.GetFiles(Path.GetTempPath, Path.GetFileName(Folder) & "*")
            File.Delete(f)
        Next
    End Sub

    Private Sub OnDataError(ByVal Filename As String)
        Damaged.Add(Filename)
    End Sub

    Private Shared Sub Reload()
        DB.Save()
        ' Saving and then loading again is how the tests act out a restart.
        DB.Load()
    End Sub

    ''' <summary>
    ''' Every list keeps what it holds across DB.Save and DB.Load; what is removed or trashed stays
    ''' gone, and expired queue entries and articles are dropped at the load (unread articles only
    ''' when they are not kept).
    ''' </summary>
    <Fact>
    Public Sub ListsKeepChangesAndDropExpiredEntries()
        ' One day past the retention period, so entries with this time count as expired at load.
        Dim Old As Date = Now.AddDays(-Setting.Database.Retention - 1)
        Dim Server = DB.Server.Add("news.example")
        Server.Port = 563
        Server.Accounts = New String() {"main"}
        DB.Server.Add("old.example")                      ' a new server without accounts
        DB.Account.Add("main").Username = "joe"
        DB.Account.Add("spare")
        Dim Kept = DB.Servergroup.Add("news.example", "alt.b")
        Kept.Last = 100
        Kept.Pointer = 40
        DB.Servergroup.Add("old.example", "alt.b")
        Dim Gone = DB.Servergroup.Add("news.example", "alt.gone")
        DB.Newsgroup.Add(New NewsgroupItem(New Nntp.ListItem With {.Name = "alt.a", .First = 1, .Last = 10}))
        DB.Newsgroup.Add(New NewsgroupItem(New Nntp.ListItem With {.Name = "alt.b", .First = 1, .Last = 5}))
        ' This four-integer source is checked after the second reload to come back unchanged.
        DB.Queue.Add(1, "first", 100, Now, New Source(New Integer() {0, 0, -5, 77}), Common.Priorities.Normal, "/down")
        ' Queue entry 2 carries the expired time and is gone after the first reload.
        DB.Queue.Add(2, "expired", 100, Old, New Source(New Integer() {}), Common.Priorities.Normal, "")
        DB.Queue.Add(3, "removed", 100, Now, New Source(New Integer() {}), Common.Priorities.Low, "")
        DB.Library.Add("C:\Films\Movie.part07.rar")
        DB.Library.Add("C:\Films\Movie.part08.rar")
        DB.Library.Add("C:\Other\Movie.part07.rar")
        DB.Library.Add("C:\Other\readme.txt")
        Dim Articles = DB.Articles.Open("alt.binaries.test")
        ' Two four-integer entries, both in servergroup 3, with numbers 10 and 11. The "(1/2)" in
        ' the subject is not part of the stored subject text checked later.
        Articles.Add(1, "movie.rar (1/2)", 500, Now, "Joe", "joe@example.invalid", 2).Source = New Source(New Integer() {0, 0, -3, 10, 0, 0, -3, 11})
        ' Old and read: dropped at the first reload.
        Articles.Add(2, "old and read", 10, Old, "Ann", Nothing, 1).Read = True
        ' Old and unread: kept at the first reload because KeepUnreadArticles is on. Dropped at
        ' the second reload once it is off.
        Articles.Add(3, "old and unread", 10, Old, "Ann", Nothing, 1)
        Articles.Add(4, "trashed", 10, Now, "Ann", Nothing, 1)
        DB.Articles.Close("alt.binaries.test")
        Dim Nzb = DB.Nzb.Add("Holiday", New Garviza.Nzb.File(NzbXml("holiday.jpg", "a1@x", "a2@x") & NzbXml("holiday.txt", "b1@x")))
        Nzb.Files(1).Failed = True
        DB.Nzb.Add("Gone", New Garviza.Nzb.File(NzbXml("gone.bin", "c1@x")))
        DB.NzbSearchState("Holiday pictures", Now) = True
        DB.Favorites.Add(New FavoriteItem With {.Criteria = "holiday", .Age = 7})
        Setting.Database.KeepUnreadArticles = True
        Reload()

        Assert.Null(DB.Queue(2))
        DB.Server.Remove("old.example")
        DB.Account.Remove("spare")
        ' Looked up in capitals. Remark is later read as "fast" under "news.example", so lookup by
        ' name ignores case.
        DB.Server("NEWS.EXAMPLE").Remark = "fast"
        DB.Servergroup(Gone.Id).Trash()
        ' Trash only marks the item, and the test flushes before the list is saved. The same
        ' pattern is used for the queue and the articles below.
        DB.Servergroup.Flush()
        ' Adding alt.b again with Last 50 replaces the earlier entry. After the reload its count
        ' is 50.
        DB.Newsgroup.Add(New NewsgroupItem(New Nntp.ListItem With {.Name = "alt.b", .First = 1, .Last = 50}))
        DB.Newsgroup.Remove("alt.a")
        DB.Queue(1).Subject = "renamed"
        DB.Queue(3).Trash()
        DB.Queue.Flush()
        ' Remove with the label "CD1" returns False and leaves the entry in place. The call with
        ' "" removes it.
        Assert.False(DB.Library.Remove("C:\Films\Movie.part08.rar", "CD1"))
        Assert.True(DB.Library.Remove("C:\Films\Movie.part08.rar", ""))
        Assert.True(DB.Library.Remove("C:\Other\readme.txt", ""))
        Articles = DB.Articles.Open("alt.binaries.test")
        Assert.Null(Articles(2))
        Assert.NotNull(Articles(3))
        Articles(1).Highlite = True
        Articles(4).Trash()
        Articles.Flush()
        DB.Nzb.Remove("Gone")
        Setting.Database.KeepUnreadArticles = False
        Reload()

        Assert.Equal(1, DB.Server.Count)
        Assert.Equal(563, DB.Server("news.example").Port)
        Assert.Equal("fast", DB.Server("news.example").Remark)
        Assert.Equal(New String() {"main"}, DB.Server("news.example").Accounts)
        Assert.Equal(1, DB.Account.Count)
        Assert.Equal("joe", DB.Account("main").Username)
        Assert.Null(DB.Servergroup(Gone.Id))
        Assert.Equal(40, DB.Servergroup(Kept.Id).Pointer)
        Assert.Equal(100, DB.Servergroup(Kept.Id).Last)
        Assert.Null(DB.Newsgroup("alt.a"))
        Assert.Equal(50, DB.Newsgroup("alt.b").Count)
        Assert.Equal(New String() {"alt.b"}, DB.Newsgroup.Subscribed)
        ' Ids are not given twice, so old article sources never point at a new servergroup.
        Assert.True(DB.Servergroup.Add("news.example", "alt.new").Id > Gone.Id)

        Assert.Equal("renamed", DB.Queue(1).Subject)
        Assert.Null(DB.Queue(3))
        Assert.Equal(New Integer() {0, 0, -5, 77}, DB.Queue(1).Source.ToArray)
        Assert.Equal("/down", DB.Queue(1).Path)
        ' A later entry is queued after the kept ones.
        Assert.True(DB.Queue.Add(4, "later", 1, Now, New Source(New Integer() {}), Common.Priorities.Normal, "").Order > DB.Queue(1).Order)

        Dim Names As New List(Of String)
        ' Each library item can have several folders, and each folder several index ranges. A full
        ' name is built for each range.
        For Each Item As LibraryItem In DB.Library
            For Each Place As LibraryItem.PathItem In Item.Pathes
                For Each Range As LibraryItem.PathItem.IndexItem In Place.Indexes
                    Names.Add(Place.Name & "\" & Item.GetFilenameOf(Range.Start))
                Next
            Next
        Next
        Names.Sort()
        ' Only the two part07 entries remain, one in each folder.
        Assert.Equal(New String() {"C:\Films\Movie.part07.rar", "C:\Other\Movie.part07.rar"}, Names.ToArray)

        Articles = DB.Articles.Open("alt.binaries.test")
        Assert.Equal(1, Articles.Count)
        Dim Article = Articles(1)
        Assert.True(Article.Highlite)
        Assert.Equal("movie.rar", Article.Subject.Text)
        Assert.Equal("joe@example.invalid", Article.Email)
        Dim Service, ServerId, Servergroup, Number As Integer
        Dim Numbers As New List(Of Integer)
        ' First resets the source. Next returns False when no entries are left.
        Article.Source.First()
        Do While Article.Source.Next(Service, ServerId, Servergroup, Number)
            Assert.Equal(3, Servergroup)
            Numbers.Add(Number)
        Loop
        Assert.Equal(New Integer() {10, 11}, Numbers.ToArray)

        Assert.Equal(1, DB.Nzb.Count)
        Nzb = DB.Nzb("Holiday")
        Assert.Equal(New String() {"<a1@x>", "<a2@x>"}, Nzb.Files(0).Segments.ToArray)
        Assert.Equal("alt.binaries.test", Nzb.Files(0).Newsgroups(0))
        Assert.False(Nzb.Files(0).Failed)
        Assert.True(Nzb.Files(1).Failed)
        ' Three segments of 1000 bytes each: two for holiday.jpg and one for holiday.txt.
        Assert.Equal(3000, Nzb.Size)
        Assert.True(DB.NzbSearchState("Holiday pictures", Now))
        Assert.Equal(7, DB.Favorites("holiday").Age)
    End Sub

    <Fact>
    Public Sub DamagedDataFilesAreReportedAndTheirListsStartEmpty()
        ' Two items per list, so shortening the last record still leaves a complete first record
        ' in each file.
        For i = 1 To 2
            DB.Server.Add("s" & i)
            DB.Account.Add("a" & i)
            DB.Servergroup.Add("s1", "alt.g" & i)
            DB.Newsgroup.Add(New NewsgroupItem(New Nntp.ListItem With {.Name = "alt.g" & i}))
            DB.Queue.Add(i, "q", 1, Now, New Source(New Integer() {}), Common.Priorities.Normal, "")
            DB.Library.Add("C:\f" & i & "\x.bin")
        Next
        DB.Save()
        ' The order of these names is also the order in which DB.Load is expected to report them.
        Dim Names = New String() {"server", "account", "servergroup", "newsgroup", "queue", "library"}
        For Each Name In Names
            ' The last record is cut short.
            Dim Data = File.ReadAllBytes(DB.Datafile(Name))
            ' Dropping the last 3 bytes leaves the final record incomplete.
            File.WriteAllBytes(DB.Datafile(Name), Data.Take(Data.Length - 3).ToArray)
        Next
        DB.Load()

        Assert.Equal(Names.Select(Function(n) DB.Datafile(n)).ToArray, Damaged.ToArray)
        ' Even the complete first records are not kept: a damaged file gives an empty list.
        Assert.Equal(New Integer() {0, 0, 0, 0, 0, 0}, New Integer() {DB.Server.Count, DB.Account.Count, DB.Servergroup.Count, DB.Newsgroup.Count, DB.Queue.Count, DB.Library.Count})
    End Sub

    <Fact>
    Public Sub SettingKeepsItsValuesAcrossSaveAndANewStart()
        ' Saved first so that Finally can put the values back.
        Dim Before = New Object() {Setting.Main.Form.Width, Setting.Main.List.Criteria(Lists.Search), Setting.Options.Appearance.Colors.ProcessItems, Setting.Unpack.ColumnWidths}
        ' A random width, so a value left over from an earlier run cannot make the test pass.
        Dim Width As Integer = New Random().Next(500, 2000)
        Try
            Setting.Main.Form.Width = Width
            Setting.Main.List.Criteria(Lists.Search) = "holiday " & Width
            ' Width Mod 256 keeps red in the byte range. For example, a width of 1300 gives red
            ' 20.
            Setting.Options.Appearance.Colors.ProcessItems = Color.FromArgb(Width Mod 256, 1, 2)
            Setting.Unpack.ColumnWidths = New Integer() {Width, 20}
            Setting.Save()
            ' Changed after Save. After Load it must not read back, which shows Load replaces the
            ' value.
            Setting.Test.Host = "not saved"
            Setting.Load()

            Assert.Equal(Width, Setting.Main.Form.Width)
            Assert.Equal("holiday " & Width, Setting.Main.List.Criteria(Lists.Search))
            ' Compared with ToArgb, because Color equality also takes name information into
            ' account.
            Assert.Equal(Color.FromArgb(Width Mod 256, 1, 2).ToArgb, Setting.Options.Appearance.Colors.ProcessItems.ToArgb)
            Assert.Equal(New Integer() {Width, 20}, Setting.Unpack.ColumnWidths)
            Assert.NotEqual("not saved", Setting.Test.Host)
        Finally
            ' The registry outlives the test: what was there is put back.
            Setting.Main.Form.Width = CInt(Before(0))
            Setting.Main.List.Criteria(Lists.Search) = CStr(Before(1))
            Setting.Options.Appearance.Colors.ProcessItems = CType(Before(2), Color)
            Setting.Unpack.ColumnWidths = CType(Before(3), Integer())
            Setting.Save()
        End Try
    End Sub

    <Fact>
    Public Sub NzbStartDownloadsTheFilesFromTheServer()
        ' A server without a login, so the server added below needs no account.
        Using Server As New NewsServer("")
            Try
                Dim Data(49999) As Byte
                ' 50000 bytes in 20000-byte parts post as 3 articles.
                Call New Random(7).NextBytes(Data)
                Dim Original = Path.Combine(Folder, "data.bin")
                File.WriteAllBytes(Original, Data)
                Server.PostFile(Original, 20000, "")
                ' Reads the spool files 1 to 3, takes each Message-ID header, cuts off its 11
                ' leading characters "Message-ID:", and strips the angle brackets to give NZB
                ' segment ids.
                Dim Ids = Enumerable.Range(1, 3).Select(Function(n) File.ReadAllLines(Path.Combine(Server.Spool, "alt.binaries.test", n.ToString)).First(Function(l) l.StartsWith("Message-ID:")).Substring(11).Trim.Trim("<"c, ">"c)).ToArray

                DB.Server.Add("127.0.0.1").Port = Server.Port
                Setting.Options.Behavior.DownloadFolder = Folder & "-down"
                Directory.CreateDirectory(Setting.Options.Behavior.DownloadFolder)
                ' lost.bin names an id that the server does not have, so that file fails.
                Dim Nzb = DB.Nzb.Add("Data", New Garviza.Nzb.File(NzbXml("data.bin", Ids) & NzbXml("lost.bin", "missing@x")))
                Nzb.Start("127.0.0.1")
                Dim Until = Now.AddSeconds(30)
                ' Polls every 100 ms until the NZB is no longer busy or 30 seconds have passed.
                Do While Nzb.Busy AndAlso Now < Until
                    Threading.Thread.Sleep(100)
                Loop

                Assert.Equal(Data, File.ReadAllBytes(Setting.Options.Behavior.DownloadFolder & "\data.bin"))
                Assert.Equal(3, Nzb.Files(0).Done)
                Assert.True(Nzb.Files(1).Failed)
                ' Three of the four segments were fetched: 3 / 4 = 0.75.
                Assert.Equal(0.75, Nzb.Progress)
            Finally
                ' Reloads the stored settings, which puts back the download folder that this test
                ' changed but never saved.
                Setting.Load()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' One file element of an NZB file in newsgroup alt.binaries.test, 1000 bytes per segment.
    ''' </summary>
    Private Shared Function NzbXml(ByVal Name As String, ByVal ParamArray Ids As String()) As String
        ' The date is in seconds since 1970, and the subject is the quoted name followed by "yEnc
        ' (1/n)", where n is the number of ids.
        Dim Xml As String = "<file poster=""Joe"" date=""" & CLng((Now - New Date(1970, 1, 1)).TotalSeconds) & """ subject=""&quot;" & Name & "&quot; yEnc (1/" & Ids.Length & ")""><groups><group>alt.binaries.test</group></groups><segments>"
        For i = 0 To Ids.Length - 1
            ' Segment numbers start at 1, in the order the ids are given.
            Xml &= "<segment bytes=""1000"" number=""" & (i + 1) & """>" & Ids(i) & "</segment>"
        Next
        Return Xml & "</segments></file>"
    End Function
End Class
