''' <summary>Repair (par2), Extract (7zz, lsar/unar) and SFV on small sets made here. No test installs a
''' SynchronizationContext, so the events come on the worker thread and the tests wait for them.</summary>
Public Class ExtractionTests
    Implements IDisposable

    ''' <summary>
    ''' The space in the folder name puts a space in every full path handed to the tools, so their
    ''' quoting is exercised.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "garviza-x " & Guid.NewGuid.ToString("N"))
    Private ReadOnly Data As Byte() = New Byte(8191) {}

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "d"))
        ' Seed 7 gives the same 8192 bytes on every run, so the damage offsets always hit the same
        ' data.
        Call New Random(7).NextBytes(Data)
        File.WriteAllBytes(Path.Combine(Folder, "a.bin"), Data)
        File.WriteAllText(Path.Combine(Folder, "d", "c.txt"), "hello")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    Private Sub Tool(ByVal Name As String, ByVal Arguments As String)
        ' The tool runs in Folder, so the tests can pass names relative to it.
        Using p = Process.Start(New ProcessStartInfo(Name, Arguments) With {.WorkingDirectory = Folder, .UseShellExecute = False, .RedirectStandardOutput = True})
            ' Reading all output before WaitForExit keeps a full output pipe from stalling the
            ' tool.
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>Packs a.bin and d/ into set.7z, removes the sources and makes set.par2 with 2 recovery blocks of 1 KB.</summary>
    Private Sub MakeSet()
        ' -mx0 stores the files without compression, so set.7z is a little over 8 KB and byte
        ' offsets map to known par2 blocks.
        Tool("7zz", "a -bd -mx0 set.7z a.bin d")
        ' With 1024 byte blocks and 2 recovery blocks, up to two damaged blocks can be rebuilt.
        Tool("par2", "c -q -q -s1024 -c2 set.par2 set.7z")
        File.Delete(Path.Combine(Folder, "a.bin"))
        Directory.Delete(Path.Combine(Folder, "d"), True)
    End Sub

    Private Sub Damage(ByVal Name As String, ByVal ParamArray Offsets As Integer())
        Using fs As New FileStream(Path.Combine(Folder, Name), FileMode.Open)
            For Each Offset In Offsets
                fs.Position = Offset
                ' Each offset used lies inside one 1 KB block, so each write of 16 zero bytes
                ' damages exactly one block.
                fs.Write(New Byte(15) {}, 0, 16)
            Next
        End Using
    End Sub

    Private Function RunUnpack() As UnpackItem
        ' Ended is written before Done is set, so the test thread can read it once WaitOne
        ' returns.
        Dim Unpack As New Unpack, Done As New Threading.ManualResetEvent(False), Ended As UnpackItem = Nothing
        AddHandler Unpack.Ended, Sub(sender, e)
                                     Ended = e
                                     Done.Set()
                                 End Sub
        ' Scan must find exactly one item: the set.
        Assert.True(Unpack.Scan(Folder))
        Assert.Single(Unpack.Items)
        Unpack.Start()
        Assert.True(Done.WaitOne(60000), "Unpack did not end")
        Return Ended
    End Function

    <Fact>
    Public Sub UnpackRepairsDamagedArchiveAndExtractsIt()
        MakeSet()
        ' Offset 3000 lies in block 2 (bytes 2048 to 3071), one bad block against two recovery
        ' blocks.
        Damage("set.7z", 3000)
        ' Names that differ only in case are one set
        File.Move(Path.Combine(Folder, "set.vol1+1.par2"), Path.Combine(Folder, "Set.vol1+1.par2"))
        Dim Item = RunUnpack()
        Assert.Equal(UnpackItem.Results.Extracted, Item.Result)
        Assert.Contains("Repair complete", Item.RepairOutput)
        ' The extraction goes into Folder itself and restores the deleted sources byte for byte.
        Assert.Equal(Data, File.ReadAllBytes(Path.Combine(Folder, "a.bin")))
        Assert.Equal("hello", File.ReadAllText(Path.Combine(Folder, "d", "c.txt")))
    End Sub

    ''' <summary>Start with one item runs that one alone, also when it ends at once; the next Start goes on with the queue.</summary>
    <Fact>
    Public Sub StartOfOneItemLeavesTheQueueToTheNextStart()
        MakeSet()
        ' Basename strips ".part2" from "a.part2", so this empty file makes a second item "a"
        ' beside "set".
        File.WriteAllText(Path.Combine(Folder, "a.part2.rar"), "")
        ' The BlockingCollection lets the test take each ended item in order as it arrives from
        ' the worker thread.
        Dim Unpack As New Unpack, Ended As New Concurrent.BlockingCollection(Of UnpackItem), Item As UnpackItem = Nothing
        AddHandler Unpack.Ended, Sub(sender, e) Ended.Add(e)
        Assert.True(Unpack.Scan(Folder))
        Dim Lone As UnpackItem = Unpack.Items.Single(Function(i) i.Basename = "a")
        Unpack.Start(Lone)
        ' The empty part ends at once with NothingFound and leaves Items. The "set" item stays
        ' unstarted until the next Start.
        Assert.Same(Lone, Ended.Take())
        Assert.Equal(UnpackItem.Results.NothingFound, Lone.Result)
        Assert.Equal("set", Unpack.Items.Single().Basename)
        Unpack.Start()
        Assert.True(Ended.TryTake(Item, 60000), "Unpack did not end")
        Assert.Equal(UnpackItem.Results.Extracted, Item.Result)
    End Sub

    <Fact>
    Public Sub UnpackWithTooFewRecoveryBlocksEndsBlocksNeeded()
        MakeSet()
        ' Offsets 100, 2000 and 5000 fall in blocks 0, 1 and 4: three bad blocks against two
        ' recovery blocks, one short.
        Damage("set.7z", 100, 2000, 5000)
        Dim Item = RunUnpack()
        Assert.Equal(UnpackItem.Results.BlocksNeeded, Item.Result)
        Assert.Equal(1, Item.RepairBlocks)
        ' A failed repair is not followed by extraction, so no a.bin appears.
        Assert.False(File.Exists(Path.Combine(Folder, "a.bin")))
    End Sub

    <Fact>
    Public Sub UnpackOfArchiveWithPasswordEndsPassword()
        Tool("7zz", "a -bd -tzip -psecret set.zip a.bin")
        File.Delete(Path.Combine(Folder, "a.bin"))
        ' The zip has a password and Unpack is given none, so the item ends Password.
        Assert.Equal(UnpackItem.Results.Password, RunUnpack().Result)
    End Sub

    ''' <summary>Takes what the part posts, for the test thread to run.</summary>
    Private Class QueueContext
        Inherits Threading.SynchronizationContext
        Public ReadOnly Posted As New Concurrent.BlockingCollection(Of Action)
        ''' <summary>
        ''' The callback is queued instead of run, so the test chooses the thread that runs the
        ''' handler.
        ''' </summary>
        Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            Posted.Add(Sub() d(state))
        End Sub
    End Class

    ''' <summary>A par2 failure with no result of its own still ends in one of the three results the callers
    ''' handle, and the event is posted to the context of the thread that made the Repair.</summary>
    <Fact>
    Public Sub RepairOfBrokenParFileReportsBlocksNeededOnCreatorsContext()
        ' This is not a par2 file, so par2 fails without a "You need N more recovery blocks" line,
        ' and Repair takes its last branch.
        File.WriteAllText(Path.Combine(Folder, "x.par2"), "not a par2 file")
        Dim Context As New QueueContext, Args As Repair.RepairEventArgs = Nothing, Handler As Threading.Thread = Nothing
        ' The context is current only while the Repair is made, which is when Repair captures it.
        ' Clearing it afterwards shows that the captured context is the one used.
        Threading.SynchronizationContext.SetSynchronizationContext(Context)
        Dim Repair As New Repair(Path.Combine(Folder, "x.par2"))
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        AddHandler Repair.Completed, Sub(sender, e)
                                         Handler = Threading.Thread.CurrentThread
                                         Args = e
                                     End Sub
        Repair.Start()
        Dim Posted As Action = Nothing
        Assert.True(Context.Posted.TryTake(Posted, 30000))
        ' Nothing has run yet because the worker posted the event instead of raising it.
        Assert.Null(Args)
        Posted()
        Assert.Same(Threading.Thread.CurrentThread, Handler)
        ' NotEnoughDataBlocks has the same value as BlocksNeeded.
        Assert.Equal(Repair.Results.NotEnoughDataBlocks, Args.Result)
        Assert.Equal(0, Args.MissingBlocks)
        Assert.NotEmpty(Args.Output)
    End Sub

    Private Function List(ByVal Archive As String, ByVal Password As String) As Extract.ListEventArgs
        Dim Done As New Threading.ManualResetEvent(False), Args As Extract.ListEventArgs = Nothing
        Dim x As New Extract(Path.Combine(Folder, Archive), Password)
        AddHandler x.OnList, Sub(sender, e)
                                 Args = e
                                 Done.Set()
                             End Sub
        x.List()
        Assert.True(Done.WaitOne(30000))
        Return Args
    End Function

    Private Function ExtractTo(ByVal Archive As String, ByVal Password As String, ByVal Target As String) As Extract.ExtractEventArgs
        Dim Done As New Threading.ManualResetEvent(False), Args As Extract.ExtractEventArgs = Nothing
        Dim x As New Extract(Path.Combine(Folder, Archive), Password)
        AddHandler x.OnExtract, Sub(sender, e)
                                    Args = e
                                    Done.Set()
                                End Sub
        x.Start(Target)
        Assert.True(Done.WaitOne(30000))
        Return Args
    End Function

    Private Shared Function Names(ByVal e As Extract.ListEventArgs) As String()
        ' Folders get a "+" prefix and separators become "/". The ordinal sort makes the result
        ' independent of the order in which the tool lists entries.
        Return e.Items.Select(Function(i) If(i.Directory, "+", "") & i.Filename.Replace(Path.DirectorySeparatorChar, "/"c)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray
    End Function

    ''' <summary>A 7z with encrypted headers: the wrong password ends Password, the right one lists folders and files.</summary>
    <Fact>
    Public Sub ListOf7zNeedsItsPassword()
        ' -mhe=on encrypts the headers too, so even listing needs the password, and a wrong one
        ' shows as Errors.Password.
        Tool("7zz", "a -bd -psecret -mhe=on enc.7z a.bin d")
        Assert.Equal(Extract.Errors.Password, List("enc.7z", "wrong").Error)
        Dim e = List("enc.7z", "secret")
        Assert.Equal(Extract.Errors.None, e.Error)
        Assert.Equal({"+d", "a.bin", "d/c.txt"}, Names(e))
    End Sub

    ''' <summary>A missing middle part of a .001 split is an error, not a short file.</summary>
    <Fact>
    Public Sub SplitWithMissingPartFails()
        ' -v3k cuts the stored 8 KB file into 3 KB parts, at least .001 to .003, so deleting .002
        ' leaves a gap after .001.
        Tool("7zz", "a -bd -mx0 -v3k s.7z a.bin")
        File.Delete(Path.Combine(Folder, "s.7z.002"))
        Dim e = ExtractTo("s.7z.001", "", Path.Combine(Folder, "out"))
        Assert.Equal(Extract.Errors.Failed, e.Error)
    End Sub

    ''' <summary>RAR goes to lsar/unar. No tool here makes RAR, so this writes a stored RAR 4 archive itself.</summary>
    <Fact>
    Public Sub RarIsListedAndExtracted()
        Dim Rar As New MemoryStream
        Rar.Write({&H52, &H61, &H72, &H21, &H1A, &H7, 0}, 0, 7)
        RarHeader(Rar, &H73, 0, New Byte(5) {})
        ' Each entry gets a header with its name, its body length twice and the CRC32 of its body,
        ' followed by the stored body. An empty body marks the entry as a folder.
        For Each Entry In {Tuple.Create("d", ""), Tuple.Create("d\c.txt", "hello rar")}
            Dim Body = Text.Encoding.ASCII.GetBytes(Entry.Item2), Name = Text.Encoding.ASCII.GetBytes(Entry.Item1)
            Dim IsDir = (Entry.Item2 = "")
            Dim Head As New MemoryStream, w As New BinaryWriter(Head)
            w.Write(Body.Length) : w.Write(Body.Length) : w.Write(CByte(2)) : w.Write(Crc(Body)) : w.Write(&H5A000000)
            w.Write(CByte(20)) : w.Write(CByte(&H30)) : w.Write(CShort(Name.Length)) : w.Write(If(IsDir, &H10, &H20)) : w.Write(Name)
            RarHeader(Rar, &H74, If(IsDir, &H80E0, &H8000), Head.ToArray)
            Rar.Write(Body, 0, Body.Length)
        Next
        RarHeader(Rar, &H7B, &H4000, {})
        ' The archive is written to disk so lsar and unar read it like any other archive.
        File.WriteAllBytes(Path.Combine(Folder, "r.rar"), Rar.ToArray)

        Dim e = List("r.rar", "")
        Assert.Equal(Extract.Errors.OK, e.Error)
        Assert.Equal({"+d", "d/c.txt"}, Names(e))
        Assert.Equal(Extract.Errors.OK, ExtractTo("r.rar", "", Path.Combine(Folder, "out")).Error)
        Assert.Equal("hello rar", File.ReadAllText(Path.Combine(Folder, "out", "d", "c.txt")))
    End Sub

    Private Shared Sub RarHeader(ByVal Rar As Stream, ByVal Type As Byte, ByVal Flags As Integer, ByVal Body As Byte())
        Dim Head As New MemoryStream, w As New BinaryWriter(Head)
        ' The size field counts 7 fixed bytes (2 of check, 1 of type, 2 of flags and 2 of size)
        ' plus the body.
        w.Write(Type) : w.Write(CUShort(Flags)) : w.Write(CUShort(7 + Body.Length)) : w.Write(Body)
        Dim h = Head.ToArray
        ' The check is the low 16 bits of the CRC32 of the header bytes that follow it.
        Dim Check = BitConverter.GetBytes(CUShort(Crc(h) And &HFFFFUI))
        Rar.Write(Check, 0, 2)
        Rar.Write(h, 0, h.Length)
    End Sub

    Private Shared Function Crc(ByVal Bytes As Byte()) As UInteger
        ' This computes CRC32 bit by bit, without a table. It must agree with SFV's table version,
        ' because the .sfv file below is written with it.
        Dim c = &HFFFFFFFFUI
        For Each b In Bytes
            c = c Xor b
            For k = 1 To 8
                c = If((c And 1UI) <> 0, (c >> 1) Xor &HEDB88320UI, c >> 1)
            Next
        Next
        Return Not c
    End Function

    <Fact>
    Public Sub SfvReportsDamagedFileFailed()
        ' A comment line, upper and lower case hex, and a backslash in a path exercise each rule
        ' of SFV.Read.
        File.WriteAllText(Path.Combine(Folder, "set.sfv"), "; made here" & vbLf & "a.bin " & Crc(Data).ToString("X8") & vbLf &
                          "d\c.txt " & Crc(Text.Encoding.ASCII.GetBytes("hello")).ToString("x8") & vbLf)
        ' a.bin is damaged after its CRC was written, so it must fail.
        Damage("a.bin", 10)
        Dim Done As New Threading.ManualResetEvent(False), Items As List(Of SFV.Item) = Nothing
        Dim Sfv As New SFV
        AddHandler Sfv.Verified, Sub(sender, e)
                                     Items = e
                                     Done.Set()
                                 End Sub
        Sfv.Read(Path.Combine(Folder, "set.sfv"))
        Sfv.Verify(Folder)
        Assert.True(Done.WaitOne(30000))
        ' The results follow the order of the lines in the .sfv file.
        Assert.Equal({SFV.Item.Results.Failed, SFV.Item.Results.Ok}, Items.Select(Function(i) i.Result).ToArray)
    End Sub
End Class
