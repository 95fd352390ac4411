' Scans the download manager folder for archive, repair and split files, groups them into one grid
' row per base name and folder, and then checks, repairs and extracts those rows one after
' another. tsbRefresh builds a PackCollection for each row. DoRow picks the next eligible row, and
' DoRepair starts a PAR repair or an SFV check. The completion handlers call DoList,
' Extract_OnList decides on a subfolder and calls DoExtract, and Extract_OnExtract moves on with
' DoRow. The handlers share the fields Row, List, Subfolder and Stopped, and a non-Nothing Repair,
' Extract or SFV means a job is running. Option Compare Text makes the = comparisons, Like and
' Select Case string matches below ignore case.
Option Compare Text

Imports Garviza.Common
Imports Garviza.Extraction

Partial Public Class UnpackForm

    ''' <summary>
    ''' Translated status texts, built once when the class is first used. CanDo and SetState compare
    ''' a row's displayed State against these, so the visible text also serves as the row's status.
    ''' </summary>
    Private Class Strings
        Public Shared Complete As String = My.Forms.MyForm.Translate("Complete")
        Public Shared Incomplete As String = My.Forms.MyForm.Translate("Incomplete")
        Public Shared Checkable As String = My.Forms.MyForm.Translate("Checkable")
        Public Shared Checking As String = My.Forms.MyForm.Translate("Checking")
        Public Shared Checked As String = My.Forms.MyForm.Translate("Checked")
        Public Shared Repaired As String = My.Forms.MyForm.Translate("Repaired")
        Public Shared Extracting As String = My.Forms.MyForm.Translate("Extracting")
        Public Shared Corrupted As String = My.Forms.MyForm.Translate("Corrupted")
        Public Shared BlocksNeeded As String = My.Forms.MyForm.Translate("{0} blocks needed")
        Public Shared Password As String = My.Forms.MyForm.Translate("Password")
        Public Shared [Error] As String = My.Forms.MyForm.Translate("Error")
        Public Shared OK As String = My.Forms.MyForm.Translate("OK")
    End Class

    ''' <summary>
    ''' Holds every file that shares one base name and folder. It tracks the earliest write time and
    ''' the total size. For volume files it also tracks the first volume's size, the size of the
    ''' highest-numbered volume and their sum, and State uses these to judge whether the set is
    ''' whole.
    ''' </summary>
    Private Class PackCollection
        Private _Files As New List(Of String)
        Private _Date As DateTime
        Private _Size As Long
        Private FirstSize As Long
        Private LastSize As Long
        Private PackSize As Long
        Private MaxIndex As Integer

        Public Enum States
            Incomplete
            Corrupted
            Complete
            Checkable
        End Enum

        Public Sub Add(ByVal f As FileItem)
            _Files.Add(f.FullName)

            ' An unset DateTime equals Nothing, so the first file sets the date and later files
            ' can only move it earlier.
            If (_Date = Nothing) OrElse (_Date > f.LastWriteTime) Then _Date = f.LastWriteTime
            _Size += f.Length

            ' In Like, # matches a single digit, so extensions such as .r00 or .001 count as
            ' volumes alongside .rar.
            If f.Extension Like ".rar" OrElse f.Extension Like ".r##" OrElse f.Extension Like ".###" Then
                PackSize += f.Length

                Dim Index As Integer
                ' The volume index comes from Series. Index 0 records the first volume's size, and
                ' only an index above the current maximum replaces LastSize, so LastSize belongs
                ' to the highest-numbered volume seen.
                Dim S As New Series(f.Name)
                Index = S(f.Name)

                If Index = 0 Then
                    FirstSize = f.Length
                ElseIf Index > MaxIndex Then
                    MaxIndex = Index
                    LastSize = f.Length
                End If
            End If
        End Sub

        Public ReadOnly Property Files() As List(Of String)
            Get
                Return _Files
            End Get
        End Property

        Public ReadOnly Property Size() As Long
            Get
                Return _Size
            End Get
        End Property

        Public ReadOnly Property [Date]() As DateTime
            Get
                Return _Date
            End Get
        End Property

        ''' <summary>
        ''' The checks run in order and the first match wins. A highest index that reaches the file
        ''' count means volumes are missing; that count also includes repair and SFV files. A last
        ''' volume as large as the first suggests later volumes are absent. Otherwise, all volumes
        ''' before the last must match the first in size. For example, FirstSize 100, MaxIndex 3 and
        ''' LastSize 40 require a PackSize of 340, and any other sum gives Corrupted.
        ''' </summary>
        Public ReadOnly Property State() As States
            Get
                If MaxIndex >= _Files.Count Then Return States.Incomplete
                If _Files.Count = 1 Then Return States.Complete
                If ArchiveFile Is Nothing AndAlso RepairFile IsNot Nothing Then Return States.Checkable
                ' One volume, or a zip or 7z, has no later volumes to measure.
                If MaxIndex = 0 Then Return States.Complete
                If LastSize = FirstSize Then Return States.Incomplete
                If PackSize <> FirstSize * MaxIndex + LastSize Then Return States.Corrupted
                Return States.Complete
            End Get
        End Property

        ''' <summary>
        ''' Sorts _Files in place, so reading this property, including through State, changes the
        ''' order that Files and ArchiveFile see. After sorting, only the first .par2 or .par file
        ''' is considered: if its name contains "!", the result is Nothing even when later repair
        ''' files exist.
        ''' </summary>
        Public ReadOnly Property RepairFile() As String
            Get
                _Files.Sort()

                For Each Filename As String In _Files
                    Select Case IO.Path.GetExtension(Filename)
                        Case ".par2", ".par"
                            If IO.Path.GetFileName(Filename).IndexOf("!") >= 0 Then
                                Return Nothing
                            Else
                                Return Filename
                            End If
                    End Select
                Next

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Returns the first matching file in the list's current order, which depends on whether
        ''' RepairFile has already sorted it.
        ''' </summary>
        Public ReadOnly Property ArchiveFile() As String
            Get
                For Each Filename As String In _Files
                    Select Case IO.Path.GetExtension(Filename)
                        Case ".rar", ".zip", ".7z", ".001"
                            Return Filename
                    End Select
                Next

                Return Nothing
            End Get
        End Property

        Public ReadOnly Property SFVFile() As String
            Get
                For Each Filename As String In _Files
                    Select Case IO.Path.GetExtension(Filename)
                        Case ".sfv"
                            Return Filename
                    End Select
                Next

                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A non-Nothing value in any of these three fields is what SetState treats as a running job,
    ''' and DoRow clears all three before it picks the next row.
    ''' </summary>
    Private WithEvents Repair As Repair
    Private WithEvents Extract As Extract
    Private WithEvents SFV As SFV
    ''' <summary>
    ''' The row being processed; every completion handler writes its status into this row and
    ''' continues from its index.
    ''' </summary>
    Private Row As FastGrid.Row
    ''' <summary>
    ''' When True, DoExtract extracts into a folder named after the archive instead of the archive's
    ''' own folder.
    ''' </summary>
    Private Subfolder As Boolean
    ''' <summary>
    ''' A request to stop once the current row finishes. DoRow consumes it and resets it.
    ''' </summary>
    Private Stopped As Boolean
    ''' <summary>
    ''' Items from the last archive listing, kept so Extract_OnExtract can register the extracted
    ''' paths. It stays Nothing when listing is skipped.
    ''' </summary>
    Private List As List(Of Extraction.Extract.Item)

    Private Sub UnpackForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Later code reads and writes cells by these column names, such as "A", "R", "S" and
        ' "State", so renaming one here breaks those lookups.
        With Fgr.Columns
            .Add("A", FastGrid.Types.Image, 24)
            .Add("R", FastGrid.Types.Image, 24)
            .Add("Name", FastGrid.Types.Text, 150)
            .Add("Size", FastGrid.Types.Number).Format = Formats.Size
            .Add("Date", FastGrid.Types.Date).Format = Formats.DateTime
            .Add("Location", FastGrid.Types.Text, 150)
            .Add("S", FastGrid.Types.Image, 24)
            .Add("State", FastGrid.Types.Text)
            .Widths = Setting.Unpack.ColumnWidths
        End With
        FastgridSetup(Fgr)
        tstPassword.TextBox.PasswordChar = "*"c
        tstPassword.Text = Setting.Unpack.Password
        tsmIncludeSubfolders.Checked = Setting.Unpack.IncludingSubfolders
        tsmDeleteSources.Checked = Setting.Unpack.DeleteSources
        tsmFollowCurrentRow.Checked = Setting.Unpack.FollowCurrentRow
    End Sub

    Private Sub UnpackForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Lets the form paint before the refresh scan, which keeps the UI thread busy.
        Application.DoEvents()
        tsbRefresh.PerformClick()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Setting.Unpack.ColumnWidths = Fgr.Columns.Widths
        Setting.Unpack.Password = tstPassword.Text
        ' Besides preventing a second click, the disabled button is the signal that the refresh
        ' loop checks to abandon its scan.
        btnClose.Enabled = False
        Me.Close()
    End Sub

    Private Sub Fgr_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fgr.DoubleClick
        tsbStartOne.PerformClick()
    End Sub

    Private Sub tstPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstPassword.TextChanged
        SetState()
    End Sub

    Private Sub Fgr_CurrentRowChanged(ByVal sender As Garviza.Common.FastGrid, ByVal r As Garviza.Common.FastGrid.Row) Handles Fgr.CurrentRowChanged
        SetState()
    End Sub

    Private Sub Fgr_Sorted(ByVal sender As Garviza.Common.FastGrid, ByVal e As Garviza.Common.FastGrid.SortEventArgs) Handles Fgr.Sorted
        Setting.Unpack.SortColumn = e.SortColumn.Index
        Setting.Unpack.SortOrder = e.SortOrder
    End Sub

    Private Sub Fgr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fgr.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If e.Control Then
                    tsbStartAll.PerformClick()
                Else
                    tsbStartOne.PerformClick()
                End If
                e.Handled = True
            Case Keys.Delete
                tsbDelete.PerformClick()
                e.Handled = True
            Case Keys.F5
                tsbRefresh.PerformClick()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' DoRow may move past the current row to the next eligible one. Stopped is raised afterwards
    ''' so that the DoRow call made when this row finishes ends the run instead of continuing.
    ''' </summary>
    Private Sub tsbStartOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStartOne.Click
        DoRow(Fgr.CurrentRow.Index)
        Stopped = True
        SetState()
    End Sub

    Private Sub tsbStartAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStartAll.Click
        DoRow(0)
    End Sub

    ''' <summary>
    ''' Does not cancel the running job; it only keeps the next row from starting. SetState then
    ''' disables this button.
    ''' </summary>
    Private Sub tsbStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStop.Click
        Stopped = True
        SetState()
    End Sub

    ''' <summary>
    ''' Removes every file gathered for the row, including volumes and repair files, and then the
    ''' row itself.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        If MessageForm.Open("Do you really want to delete the selected archive?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
            For Each File As String In CType(Fgr.CurrentRow.Tag, PackCollection).Files
                Files.Delete(File, Nothing, False)
            Next
            Fgr.CurrentRow.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Queues every repair-type article in the subscribed newsgroups whose file name starts with
    ''' the row's base name. Each queued item gets the highest priority and downloads into the row's
    ''' folder. The manager is started only when at least one article was queued.
    ''' </summary>
    Private Sub tsbDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDownload.Click
        Dim Name As String = Fgr.CurrentRow.Value("Name")
        Dim Location As String = Fgr.CurrentRow.Value("Location")
        Dim Groups As String() = DB.Newsgroup.Subscribed
        Dim ProgressForm As New ProgressForm("Download", Groups.Length, Nothing)
        Dim Count As Integer

        For Each Group As String In Groups
            ' A False return from Next ends the search early, and the count so far is still
            ' reported.
            If ProgressForm.Next(Group) = False Then Exit For

            Dim Articles As ArticleList = DB.Articles.Open(Group)
            For Each Item As Garviza.Altavik.ArticleItem In Articles
                Dim Filename As String = Item.Subject.Filename
                If TypeList.Item(Filename).Type = TypeList.Types.Repair AndAlso Filename.StartsWith(Name, System.StringComparison.OrdinalIgnoreCase) Then
                    MainForm.ArticleQueue(Item.Id, Item.Subject.Text, Item.Source, Common.Priorities.Highest, Item.Size, Item.Issue, Location)
                    Count += 1
                End If
            Next
            DB.Articles.Close(Articles.Newsgroup)
        Next

        ProgressForm.CloseAndDispose()

        If Count > 0 Then MainForm.ManagerStart()

        Dim Message As String = Translate("{0} repair files put to download queue.")
        MessageForm.Open(String.Format(Message, Count), "OK", Garviza.Altavik.MessageForm.Images.Information, Me)
    End Sub

    ''' <summary>
    ''' Runs in two passes. The first pass sums library index counts to size the progress bar. The
    ''' second enumerates the real files and builds one row per base name and folder.
    ''' </summary>
    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        Cursor = Cursors.AppStarting
        tsbRefresh.Enabled = False
        tsmIncludeSubfolders.Enabled = False
        labCount.Text = Translate("Searching...")
        Fgr.Rows.Clear()
        SetState()

        Dim FileCount As Integer

        For Each Item As Garviza.Altavik.LibraryItem In DB.Library
            For Each Path In Item.Pathes
                ' The empty first branch keeps counting the path. When subfolders are excluded,
                ' only a path equal to the manager path is counted. When they are included, any
                ' path starting with it is counted, ignoring case.
                If Setting.Unpack.IncludingSubfolders = False AndAlso Path.Name = Setting.Main.Other.ManagerPath Then
                ElseIf Setting.Unpack.IncludingSubfolders = False OrElse Path.Name.StartsWith(Setting.Main.Other.ManagerPath, System.StringComparison.OrdinalIgnoreCase) = False Then
                    Continue For
                End If

                For Each Index As Garviza.Altavik.LibraryItem.PathItem.IndexItem In Path.Indexes
                    FileCount += Index.Count
                Next
            Next
        Next

        proSearch.Value = 0
        proSearch.Maximum = FileCount
        proSearch.Visible = True

        Dim Timer As New Garviza.Common.Every(1, Garviza.Common.Every.Modes.Second)

        ' Only archive, repair and split types are grouped. Rows are matched by a linear search on
        ' Name and Location, and GoTo Found skips creating a row when one matches.
        For Each File As FileItem In New FileEnum(Setting.Main.Other.ManagerPath, Setting.Unpack.IncludingSubfolders)
            Select Case TypeList.Item(File.Extension).Type
                Case TypeList.Types.Archive, TypeList.Types.Repair, TypeList.Types.Split
                    Dim FileBasename As String = Basename(File)
                    Dim PC As PackCollection
                    Dim R As FastGrid.Row

                    For Each R In Fgr.Rows
                        If R.Value("Name") = FileBasename AndAlso R.Value("Location") = File.Path Then GoTo Found
                    Next

                    R = Fgr.Rows.Add
                    R.Value("Name") = FileBasename
                    R.Value("Location") = File.Path
                    R.Tag = New PackCollection
Found:
                    PC = CType(R.Tag, PackCollection)
                    ' The icons, size, date and state are recomputed after every added file, so a
                    ' row shows its final values once all of its files have been seen.
                    PC.Add(File)
                    If PC.ArchiveFile IsNot Nothing Then R.Value("A") = My.Resources.Archive17
                    If PC.RepairFile IsNot Nothing OrElse PC.SFVFile IsNot Nothing Then R.Value("R") = My.Resources.Repair17
                    ' Shown in kilobytes as a fraction; for example, 1,536 bytes gives 1.5.
                    R.Value("Size") = PC.Size / 1024
                    R.Value("Date") = PC.Date
                    Select Case PC.State
                        Case PackCollection.States.Complete
                            R.Value("State") = Strings.Complete
                        Case PackCollection.States.Incomplete
                            R.Value("State") = Strings.Incomplete
                        Case PackCollection.States.Corrupted
                            R.Value("State") = Strings.Corrupted
                        Case PackCollection.States.Checkable
                            R.Value("State") = Strings.Checkable
                    End Select
            End Select

            ' The real file count can exceed the indexed count used as the maximum, so the bar
            ' stops at full rather than overflowing.
            If proSearch.Value < proSearch.Maximum Then proSearch.Value += 1

            ' Each time the Every timer reports true, pending UI messages are handled so the form
            ' stays responsive. If Close was clicked meanwhile, the scan returns at once while the
            ' form closes.
            If Timer.True Then
                Windows.Forms.Application.DoEvents()

                If btnClose.Enabled = False Then Exit Sub
            End If
        Next

        ' Reapplies the sort saved by Fgr_Sorted so that rows from a new scan keep the user's
        ' order.
        Fgr.Sort(Setting.Unpack.SortColumn, Setting.Unpack.SortOrder)

        labCount.Text = String.Format(Translate("{0} archives"), Fgr.Rows.Count)

        proSearch.Visible = False
        tsbRefresh.Enabled = True
        tsmIncludeSubfolders.Enabled = True
        Cursor = Cursors.Default
        SetState()
        Fgr.Focus()
    End Sub

    Private Sub tsmIncludeSubfolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmIncludeSubfolders.Click
        ' Saved right away, but the change only affects the next refresh.
        Setting.Unpack.IncludingSubfolders = Not Setting.Unpack.IncludingSubfolders
        tsmIncludeSubfolders.Checked = Setting.Unpack.IncludingSubfolders
    End Sub

    Private Sub tsmDeleteSources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDeleteSources.Click
        Setting.Unpack.DeleteSources = Not Setting.Unpack.DeleteSources
        tsmDeleteSources.Checked = Setting.Unpack.DeleteSources
    End Sub

    Private Sub tsmFollowCurrentRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFollowCurrentRow.Click
        Setting.Unpack.FollowCurrentRow = Not Setting.Unpack.FollowCurrentRow
        tsmFollowCurrentRow.Checked = Setting.Unpack.FollowCurrentRow
    End Sub

    ''' <summary>
    ''' When blocks are missing, the row is marked and the run moves on without extracting. After a
    ''' successful check or repair, repair-type files may be deleted and extraction follows through
    ''' DoList. Other results run neither branch.
    ''' </summary>
    Private Sub Repair_Completed(ByVal sender As Garviza.Extraction.Repair, ByVal e As Garviza.Extraction.Repair.RepairEventArgs) Handles Repair.Completed
        Select Case e.Result
            Case Repair.Results.NotEnoughDataBlocks
                Row.Value("S") = My.Resources.Error17
                Row.Value("State") = String.Format(Strings.BlocksNeeded, e.MissingBlocks)
                DoRow(Row.Index + 1)
            Case Repair.Results.FileOK, Repair.Results.RepairComplete
                Row.Value("S") = My.Resources.Ok17
                If e.Result = Repair.Results.FileOK Then
                    Row.Value("State") = Strings.Checked
                Else
                    Row.Value("State") = Strings.Repaired
                End If

                If tsmDeleteSources.Checked Then
                    Dim R As PackCollection = CType(Row.Tag, PackCollection)

                    For Each File As String In R.Files
                        If TypeList.Item(File).Type = TypeList.Types.Repair Then
                            Files.Delete(File, Nothing, False)
                        End If
                    Next
                End If

                DoList()
        End Select
    End Sub

    ''' <summary>
    ''' The first failed item marks the row corrupted and skips to the next row. Only if every item
    ''' passes is the SFV file optionally deleted and extraction started.
    ''' </summary>
    Private Sub SFV_Verified(ByVal sender As SFV, ByVal e As System.Collections.Generic.List(Of SFV.Item)) Handles SFV.Verified
        For Each Item As SFV.Item In e
            If Item.Result = SFV.Item.Results.Failed Then
                Row.Value("S") = My.Resources.Error17
                Row.Value("State") = Strings.Corrupted
                DoRow(Row.Index + 1)
                Exit Sub
            End If
        Next

        Row.Value("S") = My.Resources.Ok17
        Row.Value("State") = Strings.OK

        If tsmDeleteSources.Checked Then
            Dim R As PackCollection = CType(Row.Tag, PackCollection)

            Files.Delete(R.SFVFile, Nothing, False)
        End If

        DoList()
    End Sub

    ''' <summary>
    ''' Decides whether extraction needs its own folder. A top-level file sets Subfolder when the
    ''' listing has more than one item. Files under differing top folders also set it. For example,
    ''' "a.txt" and "b.txt" give True, while "Movie\a.mkv" and "Movie\b.nfo" leave it False, as
    ''' DoList reset it.
    ''' </summary>
    Private Sub Extract_OnList(ByVal sender As Garviza.Extraction.Extract, ByVal e As Garviza.Extraction.Extract.ListEventArgs) Handles Extract.OnList
        Select Case e.Error
            Case Extract.Errors.OK
                ' This local name hides the Basename function inside this handler; it holds the
                ' first top-level folder seen.
                Dim Basename As String

                For Each Item As Extraction.Extract.Item In e.Items
                    If Item.Directory = False Then
                        With Item.Filename
                            ' Only DirectorySeparatorChar is treated as a separator.
                            Dim Position As Integer = .IndexOf(IO.Path.DirectorySeparatorChar)

                            If Position < 0 Then
                                Subfolder = (e.Items.Count > 1)
                            Else
                                Dim Folder As String = Item.Filename.Substring(0, Position)
                                If Basename Is Nothing Then
                                    Basename = Folder
                                ElseIf Basename <> Folder Then
                                    Subfolder = True
                                End If
                            End If
                        End With
                    End If
                Next

                List = e.Items
                DoExtract()
            ' A row marked Password becomes eligible again in CanDo once the password box is not
            ' empty.
            Case Extract.Errors.Password
                Row.Value("S") = My.Resources.Error17
                Row.Value("State") = Strings.Password
                DoRow(Row.Index + 1)
            Case Else
                Row.Value("S") = My.Resources.Error17
                Row.Value("State") = Strings.Error
                DoRow(Row.Index + 1)
        End Select
    End Sub

    ''' <summary>
    ''' On success, the source files are optionally deleted and the extracted paths are added to the
    ''' library. Without a listing, from the .001 route, the archive path minus its last extension
    ''' is added instead, so "D:\x\movie.mkv.001" gives "D:\x\movie.mkv". The run continues with the
    ''' next row on every result.
    ''' </summary>
    Private Sub Extract_OnExtract(ByVal sender As Garviza.Extraction.Extract, ByVal e As Garviza.Extraction.Extract.ExtractEventArgs) Handles Extract.OnExtract
        Select Case e.Error
            Case Extract.Errors.OK
                Row.Value("S") = My.Resources.Ok17
                Row.Value("State") = Strings.OK

                With CType(Row.Tag, PackCollection)
                    If tsmDeleteSources.Checked Then
                        For Each File As String In .Files
                            Files.Delete(File, Nothing, False)
                        Next
                    End If

                    If List IsNot Nothing Then
                        For Each It As Extraction.Extract.Item In List
                            DB.Library.Add(IO.Path.Combine(e.Path, It.Filename))
                        Next
                    Else
                        Dim Path As String = IO.Path.GetDirectoryName(.ArchiveFile)
                        Dim Name As String = IO.Path.GetFileNameWithoutExtension(.ArchiveFile)
                        DB.Library.Add(IO.Path.Combine(Path, Name))
                    End If
                End With
            Case Extract.Errors.Password
                Row.Value("S") = My.Resources.Error17
                Row.Value("State") = Strings.Password
            Case Else
                Row.Value("S") = My.Resources.Error17
                Row.Value("State") = Strings.Error
        End Select
        DoRow(Row.Index + 1)
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Recomputes every toolbar button from three facts: whether any rows exist, whether a job is
    ''' running, and whether the current row shows OK. It is called after each change to these.
    ''' </summary>
    Private Sub SetState()
        Dim AnyRow As Boolean = (Fgr.Rows.Count > 0)
        Dim Running As Boolean = (Repair IsNot Nothing) OrElse (Extract IsNot Nothing) OrElse (Me.SFV IsNot Nothing)
        Dim IsComplete As Boolean = (Fgr.CurrentRow Is Nothing = False) AndAlso (Fgr.CurrentRow.Value("State") = Strings.OK)

        tsbStartOne.Enabled = AnyRow AndAlso Running = False AndAlso CanDo(Fgr.CurrentRow)
        tsbStartAll.Enabled = AnyRow AndAlso Running = False AndAlso CanDoAny()
        tsbStop.Enabled = Running AndAlso Stopped = False
        tsbDelete.Enabled = AnyRow AndAlso IsComplete = False
        tsbDownload.Enabled = AnyRow AndAlso IsComplete = False
        ' The subfolder menu is disabled only during a scan, so this also keeps Refresh off while
        ' scanning.
        tsbRefresh.Enabled = tsmIncludeSubfolders.Enabled AndAlso Running = False
        btnClose.Enabled = (Running = False)
    End Sub

    ''' <summary>
    ''' Eligibility is read from the displayed cells. A row qualifies if it has a repair icon, still
    ''' shows Complete, or shows Password while a password is entered. Once processing has replaced
    ''' Complete with OK or Error, a row without a repair icon is no longer eligible.
    ''' </summary>
    Private Function CanDo(ByVal Row As Garviza.Common.FastGrid.Row) As Boolean
        If Row Is Nothing Then
            Return False
        ElseIf Row.Value("R") IsNot Nothing Then
            Return True
        ElseIf Row.Value("State") = Strings.Complete Then
            Return True
        ElseIf Row.Value("State") = Strings.Password Then
            Return tstPassword.Text <> ""
        Else
            Return False
        End If
    End Function

    Private Function CanDoAny() As Boolean
        For Each R As FastGrid.Row In Fgr.Rows
            If CanDo(R) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Strips a trailing ".part…" or ".vol…" segment so that all volumes and repair files of a set
    ''' share one row. For example, if NameWithoutExt is "movie.part01" or "movie.vol03+04", the
    ''' result is "movie". These String searches are case-sensitive, unlike the = comparisons under
    ''' Option Compare Text.
    ''' </summary>
    Private Function Basename(ByVal value As FileItem) As String
        Dim Name As String = value.NameWithoutExt
        Dim Index As Integer = Name.LastIndexOf(".part")

        ' Requiring an index above zero keeps a name that begins with ".part" from being cut down
        ' to an empty string.
        If Index > 0 Then
            Return Name.Substring(0, Index)
        Else
            Index = Name.LastIndexOf(".vol")
            If Index > 0 Then Return Name.Substring(0, Index)
            Return Name
        End If
    End Function

    ''' <summary>
    ''' Clears the per-row job state, then walks forward from Index to the first eligible row and
    ''' starts it. A pending Stopped, or running past the last row, ends the run. SetState then
    ''' re-enables the start buttons because no job field is set.
    ''' </summary>
    Private Sub DoRow(ByVal Index As Integer)
        Repair = Nothing
        Extract = Nothing
        SFV = Nothing
        List = Nothing
        Subfolder = False

        Do
            If Stopped Then
                Stopped = False
                Exit Do
            ElseIf Index >= Fgr.Rows.Count Then
                Exit Do
            Else
                Row = Fgr.Rows(Index)

                If CanDo(Row) Then
                    If tsmFollowCurrentRow.Checked Then
                        Fgr.CurrentRow = Row
                        Fgr.CurrentRow.EnsureVisible(FastGrid.Row.Positions.Center)
                    End If
                    DoRepair()
                    Exit Do
                Else
                    Index += 1
                End If
            End If
        Loop
        SetState()
    End Sub

    ''' <summary>
    ''' A PAR file takes precedence over an SFV file. With neither, extraction starts at once;
    ''' otherwise the matching completion handler continues the chain.
    ''' </summary>
    Private Sub DoRepair()
        Dim R As PackCollection = CType(Row.Tag, PackCollection)

        If R.RepairFile IsNot Nothing Then
            Row.Value("S") = My.Resources.Start17
            Row.Value("State") = Strings.Checking
            Repair = New Extraction.Repair(R.RepairFile)
            Repair.Start()
        ElseIf R.SFVFile IsNot Nothing Then
            Row.Value("S") = My.Resources.Start17
            Row.Value("State") = Strings.Checking
            Me.SFV = New SFV()
            Me.SFV.Read(R.SFVFile)
            Me.SFV.Verify(IO.Path.GetDirectoryName(R.SFVFile))
        Else
            DoList()
        End If
    End Sub

    ''' <summary>
    ''' Subfolder is reset for each archive before Extract_OnList decides it again. A set without an
    ''' archive, such as repair files alone, is skipped.
    ''' </summary>
    Private Sub DoList()
        Subfolder = False

        Dim R As PackCollection = CType(Row.Tag, PackCollection)

        If R.ArchiveFile Is Nothing Then
            DoRow(Row.Index + 1)
        ElseIf R.ArchiveFile.EndsWith(".001") Then
            DoExtract()
        Else
            Row.Value("S") = My.Resources.Start17
            Row.Value("State") = Strings.Extracting
            Extract = New Extraction.Extract(R.ArchiveFile, tstPassword.Text)
            Extract.List()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new Extract for the actual extraction, replacing the one used for listing. The
    ''' target is the archive's folder, or with Subfolder a folder named after the archive:
    ''' "D:\dl\show.rar" then extracts into "D:\dl\show".
    ''' </summary>
    Private Sub DoExtract()
        Dim R As PackCollection = CType(Row.Tag, PackCollection)

        If R.ArchiveFile Is Nothing Then
            DoRow(Row.Index + 1)
        Else
            Row.Value("S") = My.Resources.Start17
            Row.Value("State") = Strings.Extracting
            Extract = New Extraction.Extract(R.ArchiveFile, tstPassword.Text)

            Dim Path As String = IO.Path.GetDirectoryName(R.ArchiveFile)
            If Subfolder Then Path = IO.Path.Combine(Path, IO.Path.GetFileNameWithoutExtension(R.ArchiveFile))
            Extract.Start(Path)
        End If
    End Sub
#End Region
End Class
