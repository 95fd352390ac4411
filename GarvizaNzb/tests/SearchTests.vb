''' <summary>
''' Runs every provider's search through the same checks: its group list, its results across pages,
''' its filters and the NZB file it downloads. xUnit creates one WebServer for the class and hands
''' it to the constructor, which keeps no reference. Providers feeds each name from GetProviderNames
''' into the theories. NewSearch gives each test the same starting settings, and Results copies a
''' ResultList into a List so Single and All can be used. A filter is checked only when the
''' provider's Capability names it, and each test puts a setting back before the next check.
''' </summary>
Public Class SearchTests
    Implements IClassFixture(Of WebServer)

    ' posts.json: seven posts hold "linux", one of them 45 days old; four are under 7 days old.
    Private Const MB As Long = 1024 * 1024

    Public Sub New(Server As WebServer)
    End Sub

    Public Shared ReadOnly Property Providers As IEnumerable(Of Object())
        Get
            Return New Search().GetProviderNames().Select(Function(n) New Object() {n})
        End Get
    End Property

    Private Shared Function NewSearch(Site As String) As Search
        Dim s As New Search
        s.Provider = Site
        s.Age = 30
        s.Maximum = 100
        s.SizeMB = 0
        ' Larger has the value of Minimum, so a size given later means "at least". With SizeMB 0,
        ' the providers that test SizeMB > 0 send no size at all.
        s.SizeMode = Common.SizeModes.Larger
        s.Poster = ""
        s.Newsgroup = ""
        s.HideExecutables = False
        Return s
    End Function

    Private Shared Function Results(List As ResultList) As List(Of Result)
        Dim Output As New List(Of Result)
        For Each r As Result In List
            Output.Add(r)
        Next
        Return Output
    End Function

    <Fact>
    Public Sub MaximumBelowOneIsRefused()
        Dim s As Search = NewSearch("Binsearch")
        ' The refused value must leave the earlier 100 in place.
        Assert.ThrowsAny(Of Exception)(Sub() s.Maximum = 0)
        Assert.Equal(100, s.Maximum)
    End Sub

    <Fact>
    Public Sub HideExecutablesDropsPostsOfExecutables()
        Dim s As Search = NewSearch("NzbClub")
        Assert.Equal(1, s.Find("screensaver").Count)
        s.HideExecutables = True
        Assert.Equal(0, s.Find("screensaver").Count)
    End Sub

    <Theory, MemberData(NameOf(Providers))>
    Public Sub ListGivesTheGroupsOfTheSite(Site As String)
        Dim Groups() As String = NewSearch(Site).List()

        ' These two providers are expected to give no groups at all.
        If Site = "Yabse" OrElse Site = "NzbPortal" Then
            Assert.Empty(Groups)
        Else
            Assert.Equal({"alt.binaries.e-books", "alt.binaries.linux", "alt.binaries.multimedia.documentaries", "alt.binaries.sounds.mp3"}, Groups)
        End If
    End Sub

    <Theory, MemberData(NameOf(Providers))>
    Public Sub FindReturnsTheMatchingPostsOfAllPagesAndDownloadsTheirNzb(Site As String)
        Dim s As Search = NewSearch(Site)
        Dim Found As List(Of Result) = Results(s.Find("Linux"))

        ' Six within 30 days: more than one page of four
        Assert.Equal(6, Found.Count)
        For Each r As Result In Found
            Assert.Contains("linux", r.Subject.ToLower())
            Assert.DoesNotContain("yEnc", r.Subject)
            ' The bound is 21 days even though Age is 30, so a matching post dated between 21 and
            ' 30 days back would fail here.
            Assert.InRange(r.Date, Now.AddDays(-21), Now)
        Next

        Dim Ubuntu As Result = Found.Single(Function(r) r.Subject.StartsWith("Ubuntu"))
        ' 1.4 GB is 1.4 × 1024 = 1433.6 MB, which falls between 1433 and 1434 MB.
        Assert.InRange(Ubuntu.Bytes, 1433 * MB, 1434 * MB) ' "1.4 GB"
        If (s.Current.Capability And Provider.Capabilities.ListPoster) <> 0 Then
            Assert.Equal("Penguin Poster <pp@ice.example>", Ubuntu.Poster)
        End If
        ' Yabse rows always get an empty newsgroup.
        If Site <> "Yabse" Then
            Assert.Equal("alt.binaries.linux", Ubuntu.Newsgroup)
        End If

        ' The NZB: segments sorted by number, message ids in angle brackets, entities decoded
        Dim Nzb As File = Found.Single(Function(r) r.Subject.StartsWith("Fedora")).Download()
        Assert.Single(Nzb.Items)
        Dim Item As File.Item = Nzb.Items(0)
        Assert.Equal("Fedora Linux 39 DVD x86_64 - ""Fedora-39-dvd.iso"" yEnc (1/4)", Item.Subject)
        Assert.Equal("Penguin Poster <pp@ice.example>", Item.Poster)
        Assert.Equal({"alt.binaries.linux"}, Item.Newsgroups)
        Assert.Equal({1, 2, 3, 4}, Item.Segments.Select(Function(g) g.Number))
        Assert.Equal("<fed1.1004@news.example>", Item.Segments(0).Id)
        Assert.InRange(Item.Bytes, 4300 * MB, 4301 * MB)
        Assert.InRange(Item.Date, Now.AddDays(-6), Now.AddDays(-4))

        Assert.Equal(0, s.Find("no such post").Count)
    End Sub

    <Theory, MemberData(NameOf(Providers))>
    Public Sub FindHonoursAgeMaximumAndTheFiltersOfTheCapability(Site As String)
        Dim s As Search = NewSearch(Site)
        Dim Can As Provider.Capabilities = s.Current.Capability

        s.Age = 7
        ' Age 7 leaves the four posts under 7 days old.
        Assert.Equal(4, s.Find("linux").Count)
        s.Age = 30

        s.Maximum = 3
        ' A maximum of 3 cuts the six matches down to three.
        Assert.Equal(3, s.Find("linux").Count)
        s.Maximum = 100

        If (Can And Provider.Capabilities.SearchSize) <> 0 Then
            s.SizeMB = 1000
            Dim Large As List(Of Result) = Results(s.Find("linux"))
            Assert.Equal(3, Large.Count)
            Assert.All(Large, Sub(r) Assert.True(r.Bytes >= 1000 * MB))
            s.SizeMode = Common.SizeModes.Smaller
            Dim Small As List(Of Result) = Results(s.Find("linux"))
            Assert.Equal(3, Small.Count)
            Assert.All(Small, Sub(r) Assert.True(r.Bytes <= 1000 * MB))
            ' The size goes back to 0 so it cannot narrow the poster and newsgroup checks that
            ' follow.
            s.SizeMB = 0
        End If

        If (Can And Provider.Capabilities.SearchPoster) <> 0 Then
            s.Poster = "tux@penguin.example"
            Dim ByTux As List(Of Result) = Results(s.Find("linux"))
            Assert.Equal(3, ByTux.Count)
            Assert.All(ByTux, Sub(r) Assert.StartsWith("Tux", r.Poster))
            s.Poster = ""
        End If

        If (Can And Provider.Capabilities.SearchNewsgroup) <> 0 Then
            ' This is the last check, so the newsgroup is not cleared afterwards.
            s.Newsgroup = "alt.binaries.e-books"
            Dim Books As List(Of Result) = Results(s.Find("linux"))
            Assert.Equal(2, Books.Count)
            Assert.All(Books, Sub(r) Assert.Equal("alt.binaries.e-books", r.Newsgroup))
        End If
    End Sub

End Class
