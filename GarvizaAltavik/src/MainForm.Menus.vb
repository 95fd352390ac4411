Option Compare Text

Imports Garviza.Common

Partial Public Class MainForm
    Inherits MyForm

#Region "File"

    Private Sub tsmFileOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileOpen.Click, tsbOpen.Click
        Help.Browse("fileopen")
        ' With no current row nothing is opened, but the help page for the command has already
        ' been browsed.
        If Fgr.CurrentRow Is Nothing Then Exit Sub
        Try
            ' The row's Tag holds a path, which Process.Start hands to the shell so the associated
            ' program opens it. Any exception, such as a missing file or no association, is shown
            ' as a warning instead of ending the handler.
            Process.Start(CStr(Fgr.CurrentRow.Tag))
        Catch ex As Exception
            MessageForm.Open(ex.Message, "OK", MessageForm.Images.Warning, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Queues the selected articles (or the search results' NZB files) for download into Folder;
    ''' Nothing is their servergroup's or the download folder.
    ''' </summary>
    Private Sub SaveSelected(ByVal Folder As String)
        ' Non-keyword search rows are results whose NZB files NzbGet fetches, and Folder is
        ' ignored on that path. Keyword search rows carry ArticleItems just as the article list
        ' does.
        If List = Lists.Search AndAlso Setting.Main.Search.Source <> Search.Sources.Keyword Then
            NzbGet()
        Else
            Dim Bytes As Long
            For Each Row As FastGrid.Row In Fgr.SelectedRows.Items
                Dim Item As ArticleItem = DirectCast(Row.Tag, ArticleItem)
                ' Articles without a Source, or already queued, are skipped, so they are neither
                ' queued twice nor counted in Bytes.
                If Item.Source Is Nothing OrElse Queued(Item.Id) Then Continue For
                ArticleQueue(Item.Id, Item.Subject.Text, Item.Source, Common.Priorities.Normal, Item.Size, Item.Issue, Folder)
                Item.Read = True
                ' The row is redrawn so its new read state shows at once.
                ListArticleItem(Row, Item)
                Bytes += Item.Size
            Next
            ' The disc check runs once, for the total of the newly queued articles: 700 MB and 300
            ' MB give one check for 1000 MB. A Nothing folder falls back to the download folder.
            If Bytes > 0 Then Files.WarnDiscFull(Bytes, If(Folder, Setting.Options.Behavior.DownloadFolder))
            ' ManagerStart runs even when nothing new was queued, so with Pause checked its prompt
            ' can still appear.
            ManagerStart()
        End If
        SetState()
    End Sub

    ''' <summary>
    ''' Nothing sends each article to its servergroup's or the download folder.
    ''' </summary>
    Private Sub tsmFileSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileSave.Click, tsbSave.Click
        Help.Browse("filesave")
        SaveSelected(Nothing)
    End Sub

    Private Sub tsmFileSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileSaveAs.Click, tsbSaveAs.Click
        Help.Browse("filesaveas")
        Using Form As New FileselectForm
            Form.Text = "Save as"
            Form.Mode = FileselectForm.Modes.Folder
            Form.MustExist = True
            ' The dialog opens on the last chosen folder, and the choice is stored back only after
            ' OK.
            Form.Filename = Setting.Queue.Path
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Setting.Queue.Path = Form.Filename
                ' In the queue list, Save As retargets jobs that are already queued instead of
                ' queuing anything new.
                If List = Lists.Queue Then
                    ' Queued articles not started yet go to the chosen folder.
                    For Each Row As FastGrid.Row In Fgr.SelectedRows.Items
                        Dim Job As Manager.JobItem = DirectCast(Row.Tag, Manager.JobItem)
                        ' Only article jobs whose Started is still Date.MinValue are retargeted,
                        ' and jobs already running keep their path.
                        If Job.Command = Manager.JobItem.Commands.Article AndAlso Job.Started = Date.MinValue Then
                            Job.Tag.Path = Form.Filename
                            ' Both the job's tag and the stored queue item get the new path. When
                            ' DB.Queue has no item for the id, only the job changes.
                            Dim Item As QueueItem = DB.Queue(Job.Tag.Id)
                            If Item IsNot Nothing Then Item.Path = Form.Filename
                        End If
                    Next
                Else
                    ' Every other list queues the selection straight into the chosen folder.
                    SaveSelected(Form.Filename)
                End If
            End If
        End Using
    End Sub

    Private Sub tsmFileCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileCopy.Click
        Help.Browse("filecopy")
        FileCopyMoveDialog(False)
    End Sub

    Private Sub tsmFileMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileMove.Click
        Help.Browse("filemove")
        FileCopyMoveDialog(True)
    End Sub

    ''' <summary>
    ''' Holds the scan in progress. It is cleared when Completed arrives, so a later click finds
    ''' nothing to cancel.
    ''' </summary>
    Private WithEvents FolderScan As FolderSize
    ''' <summary>
    ''' Kept because Completed reports only counts and size, and the message must also name the
    ''' folder scanned.
    ''' </summary>
    Private SizeFolder As String

    ''' <summary>
    ''' Counts the folders, files and bytes below the current folder row, or below the folder shown.
    ''' </summary>
    Private Sub tsmFileFolderSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileFolderSize.Click
        Help.Browse("filefoldersize")
        ' A scan still running is cancelled before SizeFolder is overwritten for the new one.
        If FolderScan IsNot Nothing Then FolderScan.Cancel()
        SizeFolder = Psl.Path
        ' A folder row is recognised by its "I" column holding the Icons.Folder object itself, and
        ' its Tag is then the folder path. Any other row leaves the folder shown in Psl.
        If Fgr.CurrentRow IsNot Nothing AndAlso Fgr.CurrentRow.Value("I") Is Icons.Folder Then SizeFolder = CStr(Fgr.CurrentRow.Tag)
        ' The busy cursor stays until the Completed handler restores it.
        Cursor = Cursors.AppStarting
        FolderScan = New FolderSize(SizeFolder)
    End Sub

    Private Sub FolderScan_Completed(ByVal Result As FolderSize.ResultItem) Handles FolderScan.Completed
        FolderScan = Nothing
        Cursor = Cursors.Default
        ' The pipes split the message into lines, as in the other prompts here, giving the folder,
        ' then the counts, then the size.
        MessageForm.Open(SizeFolder & "|" &
                         String.Format(Translate("{0} folders, {1} files"), Strings.Count(Result.Subfolders), Strings.Count(Result.Files)) & "|" &
                         Strings.Size(Result.Size), "OK", MessageForm.Images.Information, Me)
    End Sub

#End Region

#Region "Edit"

    Private Sub tsmEditSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditSelectAll.Click
        ' Every row is selected. Invalidate repaints the grid, and SetState refreshes the menus.
        For Each Row As FastGrid.Row In Fgr.Rows
            Row.Selected = True
        Next
        Fgr.Invalidate()
        SetState()
    End Sub

    Private Sub tsmEditInvertSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditInvertSelection.Click
        For Each Row As FastGrid.Row In Fgr.Rows
            ' Each row flips, so selected rows become unselected and the rest become selected.
            Row.Selected = Not Row.Selected
        Next
        Fgr.Invalidate()
        SetState()
    End Sub

    ''' <summary>
    ''' The text rows are matched by for Select series (the file name without its numbering) and
    ''' Select post (the post an article belongs to).
    ''' </summary>
    Private Function SelectKey(ByVal Row As FastGrid.Row, ByVal Post As Boolean) As String
        ' The key depends on the list. Article and search rows use their ArticleItem, queue rows
        ' use their Description column, and all other lists use the file name of the path in Tag.
        ' Post only matters for article and search rows.
        Select Case List
            Case Lists.Article, Lists.Search
                Dim Item As ArticleItem = DirectCast(Row.Tag, ArticleItem)
                If Post Then Return Item.Subject.Posting
                ' The subject's file name is used when there is one, and otherwise the whole
                ' subject text.
                Return SeriesName(If(Item.Subject.Filename, Item.Subject.Text))
            Case Lists.Queue
                Return SeriesName(CStr(Row.Value("Description")))
            Case Else
                Return SeriesName(IO.Path.GetFileName(CStr(Row.Tag)))
        End Select
    End Function

    Private Sub SelectLike(ByVal Post As Boolean)
        If Fgr.CurrentRow Is Nothing Then Exit Sub
        ' The key is taken once from the current row. Every row is then set selected exactly when
        ' its key equals it, so any earlier selection is replaced. Option Compare Text makes the
        ' comparison ignore case.
        Dim Key As String = SelectKey(Fgr.CurrentRow, Post)
        For Each Row As FastGrid.Row In Fgr.Rows
            Row.Selected = (SelectKey(Row, Post) = Key)
        Next
        Fgr.Invalidate()
        SetState()
    End Sub

    Private Sub tsmEditSelectSeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditSelectSeries.Click
        SelectLike(False)
    End Sub

    Private Sub tsmEditSelectPost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditSelectPost.Click
        SelectLike(True)
    End Sub

    Private Sub tsmEditFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmEditFind.Click, tsbFind.Click
        Help.Browse("editfind")
        ' The first use only focuses the criteria box, and a second use while it has focus runs
        ' the search.
        If Criteria.ContainsFocus Then
            CriteriaSearchNow()
        Else
            Criteria.Focus()
        End If
    End Sub

#End Region

#Region "Browser"

    Private Sub tsmBrowserPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserPlay.Click
        Browser.Play()
        SetState()
    End Sub

    Private Sub tsmBrowserRewind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserRewind.Click
        Browser.Rewind()
        SetState()
    End Sub

    Private Sub tsmBrowserForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserForward.Click
        Browser.Forward()
        SetState()
    End Sub

    Private Sub tsmBrowserSlowMotion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserSlowMotion.Click
        ' SetState checks Slow motion for any speed below 1 and Fast motion for any above 1.
        Browser.Speed = 0.5
        SetState()
    End Sub

    Private Sub tsmBrowserOriginalSpeed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserOriginalSpeed.Click
        Browser.Speed = 1
        SetState()
    End Sub

    Private Sub tsmBrowserFastMotion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserFastMotion.Click
        Browser.Speed = 2
        SetState()
    End Sub

    Private Sub tsmBrowserFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserFit.Click
        ' Fit toggles between Full and None. Choosing it while Width is active switches straight
        ' to Full.
        Browser.AutoFit = If(Browser.AutoFit = Browser.AutoFits.Full, Browser.AutoFits.None, Browser.AutoFits.Full)
        SetState()
    End Sub

    Private Sub tsmBrowserWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserWidth.Click
        Browser.AutoFit = If(Browser.AutoFit = Browser.AutoFits.Width, Browser.AutoFits.None, Browser.AutoFits.Width)
        SetState()
    End Sub

    Private Sub BrowserZoom(ByVal Zoom As Single)
        ' Auto-fit is turned off first so the zoom takes effect, and so SetState can check the
        ' matching preset.
        Browser.AutoFit = Browser.AutoFits.None
        Browser.Zoom = Zoom
        SetState()
    End Sub

    Private Sub tsmBrowserSmaller_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserSmaller.Click
        ' Each step divides by 1.25 down to a floor of 0.1: 1 becomes 0.8 and then 0.64, and 0.11
        ' would give 0.088, which is raised to 0.1.
        BrowserZoom(CSng(Math.Max(0.1, Browser.Zoom / 1.25)))
    End Sub

    Private Sub tsmBrowserLarger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserLarger.Click
        ' Each step multiplies by 1.25 up to a cap of 10: 1 becomes 1.25, and 9 would give 11.25,
        ' which is capped at 10.
        BrowserZoom(CSng(Math.Min(10, Browser.Zoom * 1.25)))
    End Sub

    Private Sub tsmBrowser50_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowser50.Click
        BrowserZoom(0.5)
    End Sub

    Private Sub tsmBrowser100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowser100.Click
        BrowserZoom(1)
    End Sub

    Private Sub tsmBrowser200_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowser200.Click
        BrowserZoom(2)
    End Sub

    ''' <summary>
    ''' The browser fills the pane; Go to > Close brings the list back.
    ''' </summary>
    Private Sub tsmBrowserFullscreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserFullscreen.Click
        ' Clicking again toggles the list back.
        ListHidden = Not ListHidden
        SetState()
    End Sub

    Private Sub tsmBrowserAutomaticRatio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserAutomaticRatio.Click
        Browser.Ratio = Browser.Ratios.Automatic
        SetState()
    End Sub

    Private Sub tsmBrowser43_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowser43.Click
        Browser.Ratio = Browser.Ratios.FourToThree
        SetState()
    End Sub

    Private Sub tsmBrowser169_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowser169.Click
        Browser.Ratio = Browser.Ratios.SixteenToNine
        SetState()
    End Sub

    ''' <summary>
    ''' Shows what has arrived so far of the article being fetched.
    ''' </summary>
    Private Sub tsmBrowserPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmBrowserPreview.Click
        ' With no article being fetched there is nothing to preview.
        If Browsing.Job Is Nothing Then Exit Sub
        Dim Filename As String = Browsing.Job.Tag.TempFile
        ' Nothing plays until the fetch has named a temporary file and that file exists on disc.
        If Filename <> String.Empty AndAlso IO.File.Exists(Filename) Then PlayBrowser(Filename)
    End Sub

#End Region

#Region "News"

    ''' <summary>
    ''' The servergroups of the selected newsgroups, or of all subscribed ones when none is selected.
    ''' </summary>
    Private Function SelectedServergroups() As List(Of ServergroupItem)
        Dim Names As New List(Of String)
        ' Selected rows count only in the newsgroup list. In any other list, or with nothing
        ' selected, the subscribed newsgroups are used.
        If List = Lists.Newsgroup Then
            For Each Row As FastGrid.Row In Fgr.SelectedRows.Items
                Names.Add(CStr(Row.Value("Newsgroup")))
            Next
        End If
        If Names.Count = 0 Then Names.AddRange(DB.Newsgroup.Subscribed)
        Dim Result As New List(Of ServergroupItem)
        For Each Servergroup As ServergroupItem In DB.Servergroup
            ' List.Contains uses the default string equality, so unlike the = comparisons in this
            ' file, this match is case sensitive. A newsgroup with several servergroups
            ' contributes all of them.
            If Names.Contains(Servergroup.Newsgroup) Then Result.Add(Servergroup)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Every news job is queued with High priority and carries either a server host or a
    ''' servergroup id, with the other left Nothing or 0.
    ''' </summary>
    Private Function NewsJob(ByVal Command As Manager.JobItem.Commands, ByVal Server As String, ByVal Servergroup As Integer) As Manager.JobItem
        Dim Tag As New JobTag
        Tag.Server = Server
        Tag.Servergroup = Servergroup
        Return Manager.Jobs.Add(Command, Common.Priorities.High, Tag)
    End Function

    ''' <summary>
    ''' With all newsgroups listed (View > All), subscribes the selected ones; otherwise fetches
    ''' the newsgroup lists of the servers and lists all newsgroups to choose from.
    ''' </summary>
    Private Sub tsmNewsSubscribeNewsgroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsSubscribeNewsgroups.Click, tsbSubscribeNewsgroups.Click
        Help.Browse("newssubscribenewsgroups")
        ' Subscribing happens only when all four conditions hold. Any other case falls through to
        ' fetching the newsgroup lists.
        If View = Views.Newsgroup AndAlso List = Lists.Newsgroup AndAlso Setting.Main.List.All(Lists.Newsgroup) AndAlso Fgr.SelectedRows.Count > 0 Then
            For Each Row As FastGrid.Row In Fgr.SelectedRows.Items
                CreateServergroupsByNewsgroup(CStr(Row.Value("Newsgroup")))
            Next
            ' All is switched off so the refresh below lists the subscribed newsgroups.
            Setting.Main.List.All(Lists.Newsgroup) = False
        Else
            For Each Server As ServerItem In DB.Server
                ' One List job per server, with no servergroup.
                NewsJob(Manager.JobItem.Commands.List, Server.Host, 0)
            Next
            ManagerStart()
            ' All is switched on so the list shows every newsgroup to choose from.
            Setting.Main.List.All(Lists.Newsgroup) = True
        End If
        ' Inside the newsgroup view the list is switched and refreshed through the Refresh
        ' command. Otherwise the view is opened.
        If View = Views.Newsgroup Then
            List = Lists.Newsgroup
            tsmViewRefresh.PerformClick()
        Else
            ShowView(Views.Newsgroup)
        End If
    End Sub

    Private Sub tsmNewsCountNewArticles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsCountNewArticles.Click
        Help.Browse("newscountnewarticles")
        For Each Servergroup As ServergroupItem In SelectedServergroups()
            ' One Group job per servergroup, addressed by id rather than by host.
            NewsJob(Manager.JobItem.Commands.Group, Nothing, Servergroup.Id)
        Next
        ManagerStart()
    End Sub

    Private Sub tsmNewsGetNewHeaders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsGetNewHeaders.Click
        Help.Browse("newsgetnewheaders")
        For Each Servergroup As ServergroupItem In SelectedServergroups()
            NewsJob(Manager.JobItem.Commands.Xover, Nothing, Servergroup.Id)
        Next
        ManagerStart()
    End Sub

    ''' <summary>
    ''' Queues again the saved articles whose download failed.
    ''' </summary>
    Private Sub tsmNewsRetryFailedArticles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsRetryFailedArticles.Click
        Help.Browse("newsretryfailedarticles")
        Dim Failed As New List(Of QueueItem)
        For Each Item As QueueItem In DB.Queue
            ' Items whose Result is neither None nor Article are taken as failed.
            If Item.Result <> Nntp.Results.None AndAlso Item.Result <> Nntp.Results.Article Then Failed.Add(Item)
        Next
        If Failed.Count = 0 Then
            MessageForm.Open("There are no failed articles.", "OK", MessageForm.Images.Information, Me)
        ElseIf MessageForm.Open(String.Format(Translate("Do you want to retry {0} failed articles?"), Strings.Count(Failed.Count)), "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
            For Each Item As QueueItem In Failed
                ' Result goes back to None, so a later retry no longer counts the item as failed.
                ' The item is requeued with its own priority and path.
                Item.Result = Nntp.Results.None
                ArticleQueue(Item.Id, Item.Subject, Item.Source, Item.Priority, Item.Size, Item.Issue, Item.Path)
            Next
            ManagerStart()
            ' Only the queue list is refreshed, since other lists do not show these items.
            If List = Lists.Queue Then tsmViewRefresh.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' One item per server; checked where the selected NZB downloads. NzbStartStop starts or stops.
    ''' </summary>
    Private Sub tsmNewsDownloadNzb_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsDownloadNzb.DropDownOpening
        ' The submenu is rebuilt on every opening, so servers and checks match the current state.
        tsmNewsDownloadNzb.DropDownItems.Clear()
        Dim Nzb As NzbItem = Nothing
        ' TryCast leaves Nzb as Nothing when the current row holds no NzbItem, and then no server
        ' is checked.
        If Fgr.CurrentRow IsNot Nothing Then Nzb = TryCast(Fgr.CurrentRow.Tag, NzbItem)
        For Each Server As ServerItem In DB.Server.Sorted
            ' Each item's text is the server host. NzbStartStop compares that text with an NZB's
            ' Host and passes it to Start.
            Dim Item As New ToolStripMenuItem(Server.Host, Icons.Server, AddressOf NzbStartStop)
            Item.Checked = (Nzb IsNot Nothing AndAlso Nzb.Busy AndAlso Nzb.Host = Server.Host)
            tsmNewsDownloadNzb.DropDownItems.Add(Item)
        Next
    End Sub

    Private Sub tsmNewsPost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsPost.Click
        Help.Browse("newspost")
        ' Nothing starts a new post, while the reply below passes the message being shown.
        Post(Nothing)
    End Sub

    Private Sub tsmNewsReplyNewsgroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsReplyNewsgroup.Click
        Help.Browse("newsreplynewsgroup")
        Post(Browsing.Message)
    End Sub

    Private Sub tsmNewsEmailAuthor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsEmailAuthor.Click
        Help.Browse("newsemailauthor")
        ' The current row is taken to hold an ArticleItem. SetState enables this command only in
        ' the article list with a current row.
        Dim Item As ArticleItem = DirectCast(Fgr.CurrentRow.Tag, ArticleItem)
        Try
            ' The subject is escaped with Uri.EscapeDataString so spaces and ampersands survive
            ' the mailto link. The address is inserted as it stands.
            Process.Start("mailto:" & Item.Email & "?subject=" & Uri.EscapeDataString("Re: " & Item.Subject.Text))
        Catch ex As Exception
            MessageForm.Open(ex.Message, "OK", MessageForm.Images.Warning, Me)
        End Try
    End Sub

#End Region

#Region "Tools and Help"

    Private Sub tsmToolsTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmToolsTest.Click
        Help.Browse("toolstest")
        Using Form As New TestForm
            ' The test dialog is modal and is disposed when it closes.
            Form.ShowDialog(Me)
        End Using
    End Sub

    Private Sub tsmHelpUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmHelpUpdate.Click
        Help.Browse("helpupdate")
        ' SetState disables this command while Updater.Busy, so a second update cannot start.
        Updater.Start()
        SetState()
    End Sub

    Private Sub Updater_Progress(ByVal sender As Updater, ByVal Percent As Integer) Handles Updater.Progress
        ' Progress is shown as percent text in the browser status label.
        tslBrowser.Text = Percent & "%"
    End Sub

    Private Sub Updater_Completed(ByVal sender As Updater, ByVal Filename As String) Handles Updater.Completed
        ' The label is cleared on completion and on failure.
        tslBrowser.Text = String.Empty
        SetState()
        If MessageForm.Open("A new version has been downloaded.|Do you want to restart the program now?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
            ' Restarting goes through Quit, and only when the user answers Yes.
            Quit(False, True, False)
        End If
    End Sub

    Private Sub Updater_UpToDate(ByVal sender As Updater) Handles Updater.UpToDate
        SetState()
        MessageForm.Open("The program is up to date.", "OK", MessageForm.Images.Information, Me)
    End Sub

    Private Sub Updater_Failed(ByVal sender As Updater, ByVal ex As Exception) Handles Updater.Failed
        tslBrowser.Text = String.Empty
        SetState()
        MessageForm.Open(ex.Message, "OK", MessageForm.Images.Warning, Me)
    End Sub

#End Region

End Class
