' Adds NZB downloads to the main window and keeps its menus and toolbar in step with the current
' list. NZB files reach the download list in two ways: by opening a file from disk (NzbOpenQuery,
' then NzbOpen) or by retrieving selected search results (NzbGet). Both paths add through
' DB.Nzb.Add and then warn when the download folder may run short of space. NzbStartStop starts or
' stops the selected NZBs for one host and then calls SetState, which recomputes the menu items
' from the current list, row and view and copies those states onto the toolbar buttons. The
' remaining methods repaint one grid row, start the download threads, roll account reset dates
' forward, load a file into Browser and pick the database folder from the command line.
Option Compare Text

Partial Public Class MainForm
    Inherits MyForm

    ''' <summary>
    ''' Redraws only the grid row for the given NZB. With CurrentNzb unset, the row is looked up by
    ''' the NZB's title in the Title column and redrawn with ListNzbDownloadItem. Otherwise the row
    ''' of Nzb.ActiveFile is looked up by subject and redrawn with ListNzbFileItem. When FindFirst
    ''' finds no row, nothing is redrawn.
    ''' </summary>
    Public Sub NzbRepaint(ByVal Nzb As NzbItem)
        If CurrentNzb Is Nothing Then
            Dim rowNzb = Fgr.FindFirst(Nzb.Title, "Title")
            If rowNzb IsNot Nothing Then ListNzbDownloadItem(rowNzb, Nzb)
        Else
            Dim rowFile = Fgr.FindFirst(Nzb.ActiveFile.Subject, "Subject")
            If rowFile IsNot Nothing Then ListNzbFileItem(rowFile, Nzb.ActiveFile)
        End If
    End Sub

    Public Function NzbOpen(ByVal Filename As String) As Boolean
        ' Any failure while reading, parsing or adding the file ends the call with the warning
        ' that Add gives, with no view change or balloon, and returns False.
        Try
            ' The whole file is read as text and parsed before anything is added, so a missing or
            ' malformed file reaches the Catch before the list changes.
            Dim file = New Nzb.File(System.IO.File.ReadAllText(Filename))

            Dim description As String
            ' An NZB with no items leaves description as Nothing; otherwise the first item's
            ' subject, passed through Subject, becomes the description given to Add.
            If file.Items.Count > 0 Then
                description = New Subject(file.Items.Item(0).Subject).Text
            End If

            Dim Nzb = DB.Nzb.Add(description, file)
            ' When Add returns Nothing the function falls through and returns False without any
            ' message.
            If Nzb IsNot Nothing Then
                CurrentNzb = Nothing ' Prevent errors with Paint
                ' Clicking the NZB window item switches the view so NzbSelect can find the new
                ' row; because CurrentNzb was cleared first, any NzbRepaint during the switch
                ' looks rows up by title.
                tsmWindowNzb.PerformClick()
                NzbSelect(Nzb)
                ShowBalloon(ToolTipIcon.Info, Nzb.Title)
                ' Nzb.Size is checked against free space in the download folder, after the balloon
                ' has been shown.
                Files.WarnDiscFull(Nzb.Size, Setting.Options.Behavior.DownloadFolder)
                Return True
            End If
        Catch
            MessageForm.Open("The NZB file could not be loaded!", "Cancel", MessageForm.Images.Warning, Me)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the NZB of each selected search result row, adds it to the download list and marks
    ''' the row as handled. Sizes of NZBs that were added with at least one file are summed, so one
    ''' disc space warning covers the whole batch. Cancelling the progress form stops the loop, but
    ''' NZBs already added stay, the warning still runs for them and the form is disposed.
    ''' </summary>
    Private Sub NzbGet()
        ' Voorbereiding
        Dim bytes = 0.0F
        ' The progress form's total is the selected row count, and each Next call advances it by
        ' one row.
        Dim PrgForm = New ProgressForm("Retrieve NZB files", Fgr.SelectedRows.Count, Nothing)
        For Each row As Common.FastGrid.Row In Fgr.SelectedRows.Items
            ' Haal het bericht op
            Dim articleItem = DirectCast(row.Tag, ArticleItem)
            Dim file = articleItem.Search.Result.Download()
            ' The row's subject text becomes the description of the new NZB, unlike NzbOpen, which
            ' takes it from the file's first item.
            Dim nzb = DB.Nzb.Add(articleItem.Subject.Text, file)

            ' Zet grid bijwerken
            articleItem.Read = True
            ' The row is marked read and recorded in NzbSearchState under the result subject and
            ' issue even when the download yields no usable NZB.
            DB.NzbSearchState.Item(articleItem.Search.Result.Subject, articleItem.Issue) = True
            row.ForeColor = Setting.Options.Appearance.Colors.DisabledItems
            ' A missing NZB or one without files gets the error icon and adds nothing to bytes;
            ' for example, rows giving a 100 byte NZB, an empty one and a 250 byte NZB leave bytes
            ' at 350.
            If nzb Is Nothing OrElse nzb.Files.Count = 0 Then
                row.Value("S") = Icons.Error
            Else
                row.Value("S") = Icons.Save
                bytes += nzb.Size
            End If

            ' Toon voortgang
            If Not PrgForm.[Next](CStr(row.Value("Subject"))) Then Exit For
        Next

        ' Laat schijf vollopen zien
        If bytes > 0 Then Files.WarnDiscFull(CLng(bytes), Setting.Options.Behavior.DownloadFolder)

        ' Tijdelijk formulier opheffen en laat grid zien
        PrgForm.CloseAndDispose()
    End Sub

    Private Function NzbOpenQuery(ByVal Filename As String) As Boolean
        ' Option Compare Text makes the extension and answer checks ignore case, so ".NZB" is
        ' accepted. When the extension differs, the user says No or adding fails, the function
        ' returns False.
        If IO.Path.GetExtension(Filename) = ".nzb" AndAlso (MessageForm.Open("Do you want to add this NZB file|to the list of NZB downloads?", "Yes|No", MessageForm.Images.Question, Me) = "Yes") Then
            ' NzbOpen shows its own warning on failure, so no second message is needed here.
            Return NzbOpen(Filename)
        End If
    End Function

    ''' <summary>
    ''' Makes the grid row whose Tag is this very NzbItem the current row, comparing by reference;
    ''' if no row holds it, the current row is left as it was.
    ''' </summary>
    Private Sub NzbSelect(ByVal Nzb As NzbItem)
        For Each row In Fgr.Rows
            If row.Tag Is Nzb Then
                Fgr.CurrentRow = row
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The sender's text names a host. If that menu item is already checked, each selected NZB on
    ''' that host is stopped and its speed and remaining time are cleared, while selected NZBs on
    ''' other hosts are left alone. Otherwise each selected NZB is started on that host after the
    ''' thread limit check and the retry and redownload questions.
    ''' </summary>
    Private Sub NzbStartStop(ByVal sender As ToolStripMenuItem, ByVal e As EventArgs)
        Dim Answer = String.Empty
        Dim RetryAnswer = String.Empty

        ' Start downloading
        Dim title = sender.Text
        Dim nzb As NzbItem
        For Each row As Common.FastGrid.Row In Fgr.SelectedRows.Items
            nzb = DirectCast(row.Tag, NzbItem)
            If sender.Checked Then
                If title = nzb.Host Then
                    nzb.Stop()
                    row.Value("Speed") = 0
                    row.Value("Remain") = Date.MinValue
                End If
            Else
                ' Controleer of er niet te veel gelijktijdige threads worden gestart
                If Not tsmNewsThreads3.Enabled Then
                    Dim ThreadCount As Integer
                    For Each item As NzbItem In DB.Nzb
                        If item.Busy Then ThreadCount += 1
                    Next
                    If ThreadCount >= 2 Then
                        MessageForm.Open("The number of concurrent downloads is|limited to 2 in unregistered version.", "OK", MessageForm.Images.Information, Me)
                        Exit Sub
                    End If
                End If

                ' Retry
                For Each item As NzbItem.File In nzb.Files
                    If item.Failed Then
                        ' RetryAnswer is asked at most once per call, on the first failed file,
                        ' and the same answer applies to every failed file of every selected NZB.
                        If RetryAnswer = String.Empty Then RetryAnswer = MessageForm.Open("Would you like to retry failed items?", "Yes|No", MessageForm.Images.Question, Me)
                        If RetryAnswer = "Yes" Then item.Reset()
                    End If
                Next

                ' Download
                If nzb.Progress >= 1 Then
                    If Answer = String.Empty Then Answer = MessageForm.Open("Would you like to download completed items again?", "Yes|No", MessageForm.Images.Question, Me)
                    If Answer = "No" Then Continue For
                    For Each item As NzbItem.File In nzb.Files : item.Reset() : Next
                    ListNzbDownloadItem(row, nzb)
                End If

                ' Start receives the host title taken from the menu item.
                nzb.Start(title)
            End If
        Next

        ' Druk menus en knopstanden af
        SetState()
    End Sub

    ''' <summary>
    ''' Every menu state is recomputed from the current list, row presence and list pane. The
    ''' toolbar section copies menu states, so it must run after the menus.
    ''' </summary>
    Private Sub SetState()
        ' Controleerpunten
        Dim currentList = List
        ' These four values are read once, so every menu rule below uses the same snapshot.
        Dim hasRows = (Fgr.Rows.Count > 0)
        Dim hasCurrentRow = (Fgr.CurrentRow IsNot Nothing)
        Dim listVisible = Not ListHidden

        ' Menu's
        tsmFileOpen.Enabled = listVisible AndAlso hasCurrentRow AndAlso (currentList = Lists.Library OrElse currentList = Lists.File)
        ' Open With follows Open, so both need a current row in a visible Library or File list.
        tsmFileOpenWith.Enabled = tsmFileOpen.Enabled
        ' Or, not AndAlso: with the list hidden, Save stays enabled even for an empty
        ' list.
        tsmFileSave.Enabled = (currentList = Lists.Article OrElse currentList = Lists.Search) AndAlso (hasRows Or Not listVisible)
        ' Save As also needs a keyword search source when the Search list is shown, and is offered
        ' for the Queue list as well.
        tsmFileSaveAs.Enabled = listVisible AndAlso hasRows AndAlso (currentList = Lists.Article OrElse (currentList = Lists.Search AndAlso Setting.Main.Search.Source = Search.Sources.Keyword) OrElse currentList = Lists.Queue)
        tsmFileCopy.Enabled = listVisible AndAlso hasRows AndAlso currentList = Lists.File
        tsmFileMove.Enabled = tsmFileCopy.Enabled
        ' Backup does not check listVisible, so it stays available for a current row in the File
        ' or Drive list while the list is hidden.
        tsmFileBackup.Enabled = hasCurrentRow AndAlso (currentList = Lists.File OrElse currentList = Lists.Drive)
        tsmFileGroup.Enabled = listVisible AndAlso hasRows AndAlso currentList = Lists.File
        tsmFileUngroup.Enabled = tsmFileGroup.Enabled
        ' Group, ungroup, join, split, folder size and unpack share one rule: a visible, non-empty
        ' File list.
        tsmFileJoin.Enabled = tsmFileGroup.Enabled
        tsmFileSplit.Enabled = tsmFileGroup.Enabled
        tsmFileFolderSize.Enabled = tsmFileGroup.Enabled
        tsmFileUnpack.Enabled = tsmFileGroup.Enabled

        tsmEditAdd.Enabled = listVisible AndAlso (currentList = Lists.Account OrElse currentList = Lists.NzbDownload OrElse currentList = Lists.File OrElse currentList = Lists.Library OrElse currentList = Lists.Server)
        tsmEditSet.Enabled = hasRows AndAlso (currentList = Lists.Account OrElse currentList = Lists.Article OrElse currentList = Lists.Search OrElse currentList = Lists.File OrElse currentList = Lists.Newsgroup OrElse currentList = Lists.Queue OrElse currentList = Lists.Server)
        ' Delete is refused for the Drive and Search lists, and for the Article list while Browser
        ' has a file loaded.
        tsmEditDelete.Enabled = hasRows AndAlso currentList <> Lists.Drive AndAlso currentList <> Lists.Search AndAlso Not (currentList = Lists.Article AndAlso Browser.Filename IsNot Nothing)
        tsmEditCut.Enabled = listVisible AndAlso hasRows AndAlso currentList = Lists.File
        tsmEditCopy.Enabled = listVisible AndAlso hasRows AndAlso (currentList = Lists.File OrElse currentList = Lists.Library)
        tsmEditPaste.Enabled = listVisible AndAlso currentList = Lists.File AndAlso Clip.Count > 0
        ' Toggle is off for keyword search results and for the NZB download, Library and Drive
        ' lists.
        tsmEditToggle.Enabled = listVisible AndAlso hasRows AndAlso (currentList <> Lists.Search OrElse Setting.Main.Search.Source <> Search.Sources.Keyword) AndAlso currentList <> Lists.NzbDownload AndAlso currentList <> Lists.Library AndAlso currentList <> Lists.Drive
        tsmEditSelectAll.Enabled = listVisible AndAlso hasRows
        tsmEditInvertSelection.Enabled = listVisible AndAlso hasRows
        tsmEditSelectSeries.Enabled = listVisible AndAlso hasCurrentRow AndAlso (currentList = Lists.Article OrElse currentList = Lists.File OrElse currentList = Lists.Library OrElse currentList = Lists.Search OrElse currentList = Lists.Queue)
        tsmEditSelectPost.Enabled = listVisible AndAlso hasCurrentRow AndAlso (currentList = Lists.Article OrElse currentList = Lists.Search)
        tsmEditSelectByIcon.Enabled = listVisible AndAlso hasRows AndAlso currentList <> Lists.Queue
        tsmEditFind.Enabled = listVisible AndAlso hasRows

        tsmViewPathBar.Enabled = (View = Views.Manager)
        tsmViewHidden.Enabled = CanHide
        tsmViewGroupBy.Enabled = (View = Views.Newsgroup)
        tsmViewGroupByNone.Checked = (Setting.Main.List.GroupBy = GroupBys.None)
        tsmViewGroupByNone.Enabled = tsmViewGroupBy.Enabled
        tsmViewGroupByDate.Checked = (Setting.Main.List.GroupBy = GroupBys.Date)
        tsmViewGroupByDate.Enabled = tsmViewGroupBy.Enabled
        tsmViewGroupByAuthor.Checked = (Setting.Main.List.GroupBy = GroupBys.Author)
        tsmViewGroupByAuthor.Enabled = tsmViewGroupBy.Enabled
        tsmViewGroupBySeries.Checked = (Setting.Main.List.GroupBy = GroupBys.Series)
        tsmViewGroupBySeries.Enabled = tsmViewGroupBy.Enabled
        tsmViewGroupByType.Checked = (Setting.Main.List.GroupBy = GroupBys.Type)
        tsmViewGroupByType.Enabled = tsmViewGroupBy.Enabled
        tsmViewGroupByPosting.Checked = (Setting.Main.List.GroupBy = GroupBys.Post)
        tsmViewGroupByPosting.Enabled = tsmViewGroupBy.Enabled
        tsmViewOrderBy.Enabled = listVisible
        ' Order By check marks are only updated when the grid has a sort column; otherwise they
        ' keep their previous state. A sorter is checked when its text equals the sort column's
        ' text, compared without case under Option Compare Text.
        If Fgr.SortColumn IsNot Nothing Then
            For Each sorter As ToolStripMenuItem In tsmViewOrderBy.DropDownItems
                sorter.Checked = (sorter.Text = Fgr.SortColumn.Text)
            Next
        End If
        tsmViewAll.Enabled = listVisible AndAlso (currentList <> Lists.Library AndAlso currentList <> Lists.Drive)
        ' All is a per-list setting, looked up by the current list.
        tsmViewAll.Checked = Setting.Main.List.All(currentList)
        tsmViewThumbnails.Enabled = (currentList = Lists.File OrElse currentList = Lists.Library)

        tsmBrowserPlay.Enabled = Browser.CanPlay
        tsmBrowserPlay.Checked = (Browser.State = Browser.States.Playing)
        tsmBrowserRewind.Enabled = Browser.CanRewind
        tsmBrowserForward.Enabled = Browser.CanForward
        tsmBrowserSlowMotion.Checked = (Browser.Speed < 1)
        tsmBrowserSlowMotion.Enabled = (Browser.Type = Browser.Types.Video)
        tsmBrowserOriginalSpeed.Checked = (Browser.Speed = 1)
        tsmBrowserOriginalSpeed.Enabled = tsmBrowserSlowMotion.Enabled
        tsmBrowserFastMotion.Checked = (Browser.Speed > 1)
        tsmBrowserFastMotion.Enabled = tsmBrowserSlowMotion.Enabled
        tsmBrowserFit.Checked = (Browser.AutoFit = Browser.AutoFits.Full)
        tsmBrowserWidth.Checked = (Browser.AutoFit = Browser.AutoFits.Width)
        ' The fixed zoom items are checked only when no auto fit is active, so at zoom 1 with
        ' Width fit none of 50, 100 or 200 is checked.
        tsmBrowser50.Checked = (Browser.Zoom = 0.5) AndAlso (Browser.AutoFit = Browser.AutoFits.None)
        tsmBrowser100.Checked = (Browser.Zoom = 1) AndAlso (Browser.AutoFit = Browser.AutoFits.None)
        tsmBrowser200.Checked = (Browser.Zoom = 2) AndAlso (Browser.AutoFit = Browser.AutoFits.None)
        tsmBrowserSmaller.Enabled = (Browser.AutoFit = Browser.AutoFits.None)
        tsmBrowserLarger.Enabled = (Browser.AutoFit = Browser.AutoFits.None)
        tsmBrowserFullscreen.Enabled = (Browser.Filename IsNot Nothing) AndAlso (Browser.Type = Browser.Types.Video)
        tsmBrowserAutomaticRatio.Checked = (Browser.Ratio = Browser.Ratios.Automatic)
        tsmBrowser43.Checked = (Browser.Ratio = Browser.Ratios.FourToThree)
        tsmBrowser169.Checked = (Browser.Ratio = Browser.Ratios.SixteenToNine)
        tsmBrowserPreview.Enabled = (Browsing.Job IsNot Nothing)

        tsmWindowServer.Checked = (View = Views.Server)
        tsmWindowAccount.Checked = (View = Views.Account)
        tsmWindowNewsgroup.Checked = (View = Views.Newsgroup)
        tsmWindowSearch.Checked = (View = Views.Search)
        tsmWindowNzb.Checked = (View = Views.Nzb)
        tsmWindowQueue.Checked = (View = Views.Queue)
        tsmWindowLibrary.Checked = (View = Views.Library)
        tsmWindowManager.Checked = (View = Views.Manager)

        ' Close is offered inside the NZB file, article, file and group lists, and for Search or
        ' Library only while the list is hidden.
        tsmGotoClose.Enabled = (currentList = Lists.NzbFile OrElse currentList = Lists.Article OrElse currentList = Lists.File OrElse currentList = Lists.Group OrElse ((currentList = Lists.Search OrElse currentList = Lists.Library) AndAlso ListHidden))
        tsmGotoEnter.Enabled = hasRows AndAlso (Not ListHidden) AndAlso currentList <> Lists.Server AndAlso currentList <> Lists.Account AndAlso currentList <> Lists.NzbFile AndAlso currentList <> Lists.Queue
        ' The Queue list disables all four navigation items.
        tsmGotoFirst.Enabled = Not (currentList = Lists.Queue)
        tsmGotoPrevious.Enabled = Not (currentList = Lists.Queue)
        tsmGotoNext.Enabled = Not (currentList = Lists.Queue)
        tsmGotoLast.Enabled = Not (currentList = Lists.Queue)
        tsmGotoLocation.Enabled = (hasCurrentRow AndAlso currentList = Lists.Library)

        ' Downloading an NZB needs a current row in the NZB download list and at least one server
        ' in DB.Server.
        tsmNewsDownloadNzb.Enabled = hasCurrentRow AndAlso currentList = Lists.NzbDownload AndAlso DB.Server.Count > 0
        tsmNewsMessage.Enabled = (Browsing.Message IsNot Nothing)
        tsmNewsGetNewHeaders.Enabled = hasRows AndAlso currentList = Lists.Newsgroup
        tsmNewsReplyNewsgroup.Enabled = (currentList = Lists.Article AndAlso Browsing.Message IsNot Nothing)
        tsmNewsEmailAuthor.Enabled = hasCurrentRow AndAlso currentList = Lists.Article
        tsmNewsBlockAuthor.Enabled = hasCurrentRow AndAlso currentList = Lists.Article

        tsmToolsLookup.Enabled = hasCurrentRow AndAlso (currentList = Lists.Article OrElse currentList = Lists.Search OrElse currentList = Lists.File)
        tsmToolsCompleteness.Enabled = hasRows AndAlso (currentList = Lists.Article OrElse (currentList = Lists.Search AndAlso Setting.Main.Search.Source = Search.Sources.Keyword) OrElse currentList = Lists.File)

        tsmHelpUpdate.Enabled = Not Updater.Busy

        ' Toolbar
        tsbOpen.Enabled = tsmFileOpen.Enabled
        tsbSave.Enabled = tsmFileSave.Enabled
        tsbSaveAs.Enabled = tsmFileSaveAs.Enabled
        tsbUnpack.Enabled = tsmFileUnpack.Enabled
        tsbAdd.Enabled = tsmEditAdd.Enabled
        tsbSet.Enabled = tsmEditSet.Enabled
        tsbDelete.Enabled = tsmEditDelete.Enabled
        tsbToggle.Enabled = tsmEditToggle.Enabled
        tsbFind.Enabled = tsmEditFind.Enabled
        tsbAll.Enabled = tsmViewAll.Enabled
        tsbAll.Checked = tsmViewAll.Checked
        tsbGroupNone.Enabled = tsmViewGroupBy.Enabled
        tsbGroupDate.Enabled = tsmViewGroupBy.Enabled
        tsbGroupAuthor.Enabled = tsmViewGroupBy.Enabled
        tsbGroupSeries.Enabled = tsmViewGroupBy.Enabled
        tsbGroupType.Enabled = tsmViewGroupBy.Enabled
        tsbGroupPosting.Enabled = tsmViewGroupBy.Enabled
        ' Group buttons show as pressed only while grouping is available, so outside the Newsgroup
        ' view none of them appears pressed even though the menu items keep their checks.
        tsbGroupNone.Checked = tsmViewGroupByNone.Checked AndAlso tsmViewGroupBy.Enabled
        tsbGroupDate.Checked = tsmViewGroupByDate.Checked AndAlso tsmViewGroupBy.Enabled
        tsbGroupAuthor.Checked = tsmViewGroupByAuthor.Checked AndAlso tsmViewGroupBy.Enabled
        tsbGroupSeries.Checked = tsmViewGroupBySeries.Checked AndAlso tsmViewGroupBy.Enabled
        tsbGroupType.Checked = tsmViewGroupByType.Checked AndAlso tsmViewGroupBy.Enabled
        tsbGroupPosting.Checked = tsmViewGroupByPosting.Checked AndAlso tsmViewGroupBy.Enabled
        tsbClose.Enabled = tsmGotoClose.Enabled
        tsbEnter.Enabled = tsmGotoEnter.Enabled
        tsbPrevious.Enabled = tsmGotoPrevious.Enabled
        tsbNext.Enabled = tsmGotoNext.Enabled
        ' The Pause and Help buttons mirror the check state of their menu items, which is not set
        ' in this method.
        tsbPause.Checked = tsmNewsThreadsPause.Checked
        tsbHelp.Checked = tsmHelpHelp.Checked
    End Sub

    ''' <summary>
    ''' Starts the download threads unless Pause is checked. With Pause checked, the user is asked
    ''' whether to start; AskForContinue is set before asking, so later calls skip the question
    ''' while it stays True, whatever the answer was. Yes runs the same handler as clicking Pause.
    ''' </summary>
    Public Sub ManagerStart()
        If Not tsmNewsThreadsPause.Checked Then
            ' Start de threads
            Manager.Threads.Start()
        ElseIf Not AskForContinue Then
            AskForContinue = True
            If MessageForm.Open("There are items in the download queue,|but you have checked the Pause option.|Would you like to start the queue now?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
                tsmNewsThreadsPause_Click(Me, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows Text in a tray balloon titled Altavik, with a 5000 ms timeout.
    ''' </summary>
    Public Sub ShowBalloon(ByVal Icon As ToolTipIcon, ByVal Text As String)
        Nfi.ShowBalloonTip(5000, "Altavik", Text, Icon)
    End Sub

    ''' <summary>
    ''' For each account whose interval is set and whose reset moment has passed, the reset date is
    ''' moved forward by whole intervals until it lies in the future. The downloaded count and
    ''' failure date are then cleared. For example, a weekly reset due ten days ago moves forward
    ''' twice and ends four days ahead. The grid row is redrawn only while the Account view is
    ''' shown.
    ''' </summary>
    Private Sub AccountReset()
        For Each account As AccountItem In DB.Account
            ' Is het tijd voor een reset?
            If account.Interval <> Common.Intervals.None AndAlso account.Reset <= Now Then
                ' Keert de datum terug naar de toekomst
                Do While account.Reset <= Now
                    Select Case account.Interval
                        Case Common.Intervals.Daily : account.Reset = account.Reset.AddDays(1)
                        Case Common.Intervals.Weekly : account.Reset = account.Reset.AddDays(7)
                        Case Common.Intervals.Days30 : account.Reset = account.Reset.AddDays(30)
                        ' AddMonths clamps to the last day of the month, so a reset on 31 January
                        ' becomes 28 or 29 February and stays on that day number in later months.
                        Case Common.Intervals.Monthly : account.Reset = account.Reset.AddMonths(1)
                        Case Common.Intervals.Quarterly : account.Reset = account.Reset.AddMonths(3)
                        Case Common.Intervals.HalfYearly : account.Reset = account.Reset.AddMonths(6)
                        Case Common.Intervals.Yearly : account.Reset = account.Reset.AddYears(1)
                    End Select
                Loop

                ' Reset
                account.Downloaded = 0
                ' The counts are cleared only after the date has moved, so a later call in the
                ' same period finds the reset in the future and keeps them.
                account.Failed = Date.MinValue

                ' Bijwerken grid
                If View = Views.Account Then
                    Dim Row = Fgr.FindFirst(account.Name, "Account")
                    If Row IsNot Nothing Then ListAccountItem(Row, account)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads a file into Browser, using the image TypeList gives for the file name and the name
    ''' without its extension as the title. Refresh repaints the form before playback. Only audio
    ''' and video start at once; other types are loaded without calling Play.
    ''' </summary>
    Private Sub PlayBrowser(ByVal Filename As String)
        Browser.Image = TypeList.Item(Filename).Image
        Browser.Title = IO.Path.GetFileNameWithoutExtension(Filename)
        Browser.Filename = Filename
        Refresh()

        ' Direct afspelen?
        Select Case Browser.Type
            Case Browser.Types.Audio, Browser.Types.Video
                Browser.Play()
        End Select
    End Sub

    ' Dit subprogramma bepaalt de plek van de XML-database.
    ' De plek van de XML-database wordt bepaald door:
    ' 1) Een locatie die gegeven is als argument db=
    ' 2) Anders een vaste locatie genaamd Application Data\Altavik.
    Private Sub CheckDBFolder()
        For Each arg As String In My.Application.CommandLineArgs
            ' Option Compare Text makes Like ignore case, so "DB=" matches too, and only the first
            ' matching argument counts. Substring(3) drops the "db=" prefix and TrimEnd removes
            ' trailing backslashes, so db=\Data\Kappa\ gives \Data\Kappa.
            If arg Like "db=*" Then
                Folders.Application = arg.Substring(3).TrimEnd("\"c)
                Exit Sub
            End If
        Next

        ' Als deze sub tot hier is gekomen, is er geen db-locatie gevonden.
        Folders.Application = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Altavik"
    End Sub

End Class
