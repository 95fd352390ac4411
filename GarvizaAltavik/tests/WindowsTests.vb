Imports System.Windows.Forms

''' <summary>
''' What the Completeness, Queue and Rules windows, FolderSize and FileProcessor rest on.
''' </summary>
Public Class WindowsTests

    Private Shared Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "altavik-win-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    Private Shared Function Find(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        Return DirectCast(Form.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Function Evaluate(ByVal Source As Object, ByVal Name As String) As CompletenessForm
        Dim Form As New CompletenessForm
        Form.Series = New Series(Name)
        Form.Source = Source
        Form.Show()
        ' Painting the graph walks the parts, the repair files and the block count.
        Dim Graph As Control = Find(Of Control)(Form, "labGraph")
        Using Bmp As New Bitmap(Math.Max(1, Graph.Width), Math.Max(1, Graph.Height))
            Graph.DrawToBitmap(Bmp, New Rectangle(0, 0, Bmp.Width, Bmp.Height))
        End Using
        Return Form
    End Function

    ''' <summary>
    ''' A folder with parts 1, 2 and 4 of a new-style rar series and two repair files: part 3 is
    ''' missing at the typical size, the short last part ends the series. An old-style series
    ''' (x.rar is part 0, x.r00 part 1) whose last part is full-sized has one more to come. With no
    ''' part found the graph is empty, and painting it must not overflow. Of a series of articles,
    ''' a part whose download ended with a whole article is drawn as downloaded.
    ''' </summary>
    <Fact>
    Public Sub CompletenessCountsAvailableMissingAndRepairParts()
        Dim Folder As String = NewFolder()
        Try
            File.WriteAllBytes(Path.Combine(Folder, "show.part01.rar"), New Byte(2047) {})
            File.WriteAllBytes(Path.Combine(Folder, "show.part02.rar"), New Byte(2047) {})
            File.WriteAllBytes(Path.Combine(Folder, "show.part04.rar"), New Byte(1023) {})
            File.WriteAllBytes(Path.Combine(Folder, "show.par2"), New Byte(99) {})
            File.WriteAllBytes(Path.Combine(Folder, "show.vol00+01.par2"), New Byte(1023) {})
            For Each Name As String In {"other.part03.rar", "film.rar", "film.r00", "film.r01"}
                File.WriteAllBytes(Path.Combine(Folder, Name), New Byte(2047) {})
            Next
            Using Form As CompletenessForm = Evaluate(Folder, "show.part02.rar")
                Assert.Equal("show.part01.rar", Find(Of Control)(Form, "enbSeries").Text)
                Assert.Equal("3 files with 5 KB", Find(Of Label)(Form, "labAvailableCount").Text)
                Assert.Equal("1 files with 2 KB", Find(Of Label)(Form, "labMissingCount").Text)
                Assert.Equal("2 files with 1 KB", Find(Of Label)(Form, "labRepairCount").Text)
            End Using
            Using Form As CompletenessForm = Evaluate(Folder, "film.r01")
                Assert.Equal("film.rar", Find(Of Control)(Form, "enbSeries").Text)
                Assert.Equal("3 files with 6 KB", Find(Of Label)(Form, "labAvailableCount").Text)
                Assert.Equal("1 files with 2 KB", Find(Of Label)(Form, "labMissingCount").Text)
            End Using
            Using Form As CompletenessForm = Evaluate(Folder, "clip001.avi")
                Assert.Equal("clip000.avi", Find(Of Control)(Form, "enbSeries").Text)
                Assert.Equal("0 files with 0 KB", Find(Of Label)(Form, "labMissingCount").Text)
            End Using
            Dim Articles As New ArticleList
            For Each Part As Integer In {1, 2, 4}
                Articles.Add(Part, "disk - ""disk.7z.00" & Part & """ yEnc (1/1)", 2048, Now, "joe", "joe@example", 1)
            Next
            Using Main As New MainForm
                ' As the program keeps it when the article has come in whole.
                Main.ArticleQueue(2, "disk.7z.002", New Source({1, 0, -1, 2}), Garviza.Common.Priorities.Normal, 2048, Now, Folder)
                GetType(MainForm).GetMethod("QueueResult", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Main, {2, Nntp.Results.Article})
                Using Form As CompletenessForm = Evaluate(Articles, "disk.7z.001")
                    Dim Graph As Control = Find(Of Control)(Form, "labGraph")
                    Dim Bmp As New Bitmap(Graph.Width, Graph.Height)
                    Graph.DrawToBitmap(Bmp, New Rectangle(0, 0, Bmp.Width, Bmp.Height))
                    ' One block of the four (.003 is missing) is drawn in the downloaded colour.
                    Dim Done As Integer = Enumerable.Range(0, Graph.Width).Count(Function(x) Bmp.GetPixel(x, Graph.Height \ 2).ToArgb = Color.OliveDrab.ToArgb)
                    Assert.InRange(Done, Graph.Width \ 5, Graph.Width \ 3)
                End Using
                DB.Queue.Trash(2)
                DB.Queue.Flush()
            End Using
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Jobs of mixed priorities keep theirs when OK is pressed without a choice, and the window
    ''' then reports that nothing changed; a chosen priority goes to every job not started.
    ''' </summary>
    <Fact>
    Public Sub QueueWindowKeepsMixedPrioritiesUnlessOneIsChosen()
        Dim Manager As New Manager
        Dim Low As Manager.JobItem = Manager.Jobs.Add(Manager.JobItem.Commands.List, Garviza.Common.Priorities.Low, New JobTag)
        Dim High As Manager.JobItem = Manager.Jobs.Add(Manager.JobItem.Commands.List, Garviza.Common.Priorities.High, New JobTag)
        Using Form As New QueueForm
            Form.Queues.AddRange({Low, High})
            Form.Show()
            Dim Priority As ComboBox = Find(Of ComboBox)(Form, "comPriority")
            Assert.Equal(-1, Priority.SelectedIndex)
            Find(Of Button)(Form, "btnOk").PerformClick()
            Assert.Equal(Garviza.Common.Priorities.Low, Low.Priority)
            Assert.Equal(Garviza.Common.Priorities.High, High.Priority)
            Assert.Equal(DialogResult.Cancel, Form.DialogResult)
        End Using
        Using Form As New QueueForm
            Form.Queues.AddRange({Low, High})
            Form.Show()
            Find(Of ComboBox)(Form, "comPriority").SelectedIndex = Garviza.Common.Priorities.Highest - 1
            Find(Of Button)(Form, "btnOk").PerformClick()
            Assert.Equal(Garviza.Common.Priorities.Highest, Low.Priority)
            Assert.Equal(Garviza.Common.Priorities.Highest, High.Priority)
            Assert.Equal(DialogResult.OK, Form.DialogResult)
        End Using
    End Sub

    ''' <summary>
    ''' A header meets an action when its subject meets the criteria text (terms, exclusions,
    ''' quotes) and its newsgroup the action's pattern.
    ''' </summary>
    <Fact>
    Public Sub RulesCheckSubjectCriteriaAndNewsgroup()
        Dim Articles As New ArticleList
        Dim Holiday = Articles.Add(1, "Holiday photos ""beach 01.jpg""", 100, Now, "joe", "joe@example", 1)
        Dim Draft = Articles.Add(2, "Holiday draft ""beach 02.jpg""", 100, Now, "joe", "joe@example", 1)
        Dim Action As New Garviza.Extraction.Rules.Action("holiday -draft")
        Assert.True(Garviza.Extraction.Rules.Check(Holiday, "alt.test", Action))
        Assert.False(Garviza.Extraction.Rules.Check(Draft, "alt.test", Action))
        Assert.True(Garviza.Extraction.Rules.Check(Holiday, "alt.test", New Garviza.Extraction.Rules.Action("""photos ""beach")))
        Assert.False(Garviza.Extraction.Rules.Check(Holiday, "alt.test", New Garviza.Extraction.Rules.Action("holiday", "alt.binaries.*")))
        ' "[", "?" and "#" in a term are plain characters.
        Dim Trip = Articles.Add(3, "Trip [family] no#7 ""why?.jpg""", 100, Now, "joe", "joe@example", 1)
        Assert.True(Garviza.Extraction.Rules.Check(Trip, "alt.test", New Garviza.Extraction.Rules.Action("[family no#7 why?")))
        Assert.False(Garviza.Extraction.Rules.Check(Holiday, "alt.test", New Garviza.Extraction.Rules.Action("photos?")))
        Assert.False(Garviza.Extraction.Rules.Check(Holiday, "alt.test", New Garviza.Extraction.Rules.Action("#1")))
    End Sub

    ''' <summary>
    ''' A scan of an empty manager folder leaves Refresh on, and the next scan lists the sets put
    ''' there since: a single rar with its repair file and a zip with its checksum file are complete.
    ''' </summary>
    <Fact>
    Public Sub UnpackListsTheSetsOfTheManagerFolder()
        Dim Folder As String = NewFolder()
        Dim Before As String = Setting.Main.Other.ManagerPath
        Try
            Setting.Main.Other.ManagerPath = Folder
            Using Form As New UnpackForm
                Form.Show()
                Application.DoEvents()
                Assert.Equal("0 archives", Find(Of Label)(Form, "labCount").Text)
                Dim Refresh As ToolStripItem = Find(Of ToolStrip)(Form, "Tst").Items("tsbRefresh")
                Assert.True(Refresh.Enabled)
                File.WriteAllBytes(Path.Combine(Folder, "movie.rar"), New Byte(2999) {})
                File.WriteAllBytes(Path.Combine(Folder, "movie.par2"), New Byte(99) {})
                File.WriteAllBytes(Path.Combine(Folder, "pics.zip"), New Byte(999) {})
                File.WriteAllText(Path.Combine(Folder, "pics.sfv"), "pics.zip 00000000")
                Refresh.PerformClick()
                Dim Rows = Find(Of Garviza.Common.FastGrid)(Form, "Fgr").Rows
                Assert.Equal({"Complete", "Complete"}, Rows.Select(Function(r) CStr(r.Value("State"))).ToArray)
            End Using
        Finally
            Setting.Main.Other.ManagerPath = Before
            Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub FolderSizeCountsFoldersFilesAndBytesBelow()
        Dim Folder As String = NewFolder()
        Try
            Directory.CreateDirectory(Path.Combine(Folder, "a", "b"))
            File.WriteAllBytes(Path.Combine(Folder, "one"), New Byte(99) {})
            File.WriteAllBytes(Path.Combine(Folder, "a", "two"), New Byte(9) {})
            File.WriteAllBytes(Path.Combine(Folder, "a", "b", "three"), New Byte(0) {})
            Dim Done As Boolean, Result As FolderSize.ResultItem
            Using Pump As Pump = Pump.Install()
                Dim Scan As New FolderSize(Folder)
                AddHandler Scan.Completed, Sub(r As FolderSize.ResultItem)
                                               Result = r
                                               Done = True
                                           End Sub
                Pump.Run(Function() Done, 10)
            End Using
            Assert.Equal(2, Result.Subfolders)
            Assert.Equal(3, Result.Files)
            Assert.Equal(111L, Result.Size)
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Jobs added while the worker runs, also just as it ends, are all done before Completed;
    ''' Involved reads the list safely meanwhile.
    ''' </summary>
    <Fact>
    Public Sub FileProcessorDoesEveryJobAddedWhileItRuns()
        Dim Folder As String = NewFolder()
        Dim Previous As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Try
            ' As in the program, the events come back on the thread that adds the jobs.
            Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
            Dim Processor As New FileProcessor
            Dim Done As Integer
            AddHandler Processor.ItemDone, Sub(s As FileProcessor, i As FileProcessor.Item) Threading.Interlocked.Increment(Done)
            For i As Integer = 1 To 200
                Dim Name As String = Path.Combine(Folder, i.ToString)
                File.WriteAllText(Name, "x")
                Processor.Delete(Name)
                Assert.False(Processor.Involved(Path.Combine(Folder, "none")))
                If i Mod 20 = 0 Then Application.DoEvents() : Threading.Thread.Sleep(20)
            Next
            Dim Ends As Date = Now.AddSeconds(20)
            Do Until Done = 200 OrElse Now > Ends
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.Equal(0, Processor.Count)
            Assert.Empty(Directory.GetFiles(Folder))

            ' Involved reads the list while the worker empties it.
            For i As Integer = 1 To 1000
                Processor.Delete(Path.Combine(Folder, "gone" & i))
            Next
            Do While Processor.Count > 0 AndAlso Now < Ends.AddSeconds(20)
                Assert.False(Processor.Involved(Path.Combine(Folder, "none")))
                Application.DoEvents()
                Threading.Thread.Sleep(1)
            Loop
            Assert.Equal(0, Processor.Count)
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(Previous)
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
