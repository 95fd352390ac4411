Option Compare Text

Imports Garviza.Common

Partial Public Class MainForm
    Inherits MyForm

#Region "State"

    ''' <summary>
    ''' The article shown in the browser: the job fetching it, its decoded message and the
    ''' selected articles still to show after it.
    ''' </summary>
    Public Class BrowsingItem
        ''' <summary>
        ''' The manager job fetching the browsed article. Tmr_Tick shows its progress while its
        ''' Ended is still Date.MinValue, and QueueCancel sets it to Nothing when this job is the
        ''' one cancelled.
        ''' </summary>
        Public Job As Manager.JobItem
        ''' <summary>
        ''' The decoded message of the browsed article. The message header and body menu items do
        ''' nothing while it is Nothing, and each Enter on an article sets it back to Nothing.
        ''' </summary>
        Public Message As Message
        ''' <summary>
        ''' Enter refills this from the other selected rows whose article has a source. The entered
        ''' row is left out and the list is cleared first, so it never holds articles from an
        ''' earlier Enter.
        ''' </summary>
        Public Queue As New List(Of ArticleItem)
    End Class

    ''' <summary>
    ''' The members are used as bit flags combined with Or and tested with And. Horizontal is 0,
    ''' Vertical 1 and Flipped 2, so a vertical split with the list second is 3. Because Horizontal
    ''' is 0 it can never be tested with And, which is why the code tests only the Vertical bit.
    ''' </summary>
    Public Enum LayoutSplits
        Horizontal
        Vertical
        ' Added to either: the browser stands before the list (View > Flip).
        Flipped
    End Enum

    ' Product number of the registration entries.
    Private Const Product As Integer = 5

    ''' <summary>
    ''' One instance is kept for the form's lifetime. Enter and QueueCancel change its fields rather
    ''' than replacing it.
    ''' </summary>
    Private Browsing As New BrowsingItem
    ''' <summary>
    ''' The NZB whose files the NzbFile list shows. Enter from the NZB list sets it and Close sets
    ''' it back to Nothing; with Nothing, the NzbFile list stays empty.
    ''' </summary>
    Private CurrentNzb As NzbItem
    ''' <summary>
    ''' The group entered from the Group list. With Nothing, the Article list shows all of the open
    ''' newsgroup's articles. Close, OpenNewsgroup, CloseNewsgroup and GroupBy all reset it to
    ''' Nothing.
    ''' </summary>
    Private CurrentGroup As String
    ''' <summary>
    ''' The list last built into the grid, kept as an Integer so that -1 can mean nothing has been
    ''' built yet. Refresh uses it to save the outgoing row's key text and to decide whether the
    ''' Criteria box must be reloaded.
    ''' </summary>
    Private ShownList As Integer = -1
    ''' <summary>
    ''' The total that the Search list reports to StatusbarListCount, shown as "shown / total" when
    ''' it is larger than the number of rows.
    ''' </summary>
    Private SearchTotalCount As Integer
    ''' <summary>
    ''' Cleared when the pause is lifted, just before ManagerStart runs.
    ''' </summary>
    Private AskForContinue As Boolean

    ''' <summary>
    ''' Closing cancels the close while this is False and runs its teardown only once this is True.
    ''' </summary>
    Private Quitting As Boolean
    ''' <summary>
    ''' Tmr_Tick quits either when this is Time and Now has reached QuitTime, or when this is
    ''' QueueComplete, no jobs are pending and the threads are idle.
    ''' </summary>
    Private QuitWhen As QuitForm.Whens
    Private QuitMode As QuitForm.ShutdownModes
    Private QuitTime As Date

    ''' <summary>
    ''' The current view. List reads and writes this view's entry of ViewList.
    ''' </summary>
    Private Property View As Views

    ''' <summary>
    ''' The list of the current view. Enter and Close change it within the view.
    ''' </summary>
    Private Property List() As Lists
        Get
            ' ViewList is indexed by the view's value, so the array built in Load must follow the
            ' order of Views. Each view keeps its own inner list, so switching away and back
            ' returns to, for example, the Article list of an open newsgroup.
            Return ViewList(View)
        End Get
        Set(ByVal Value As Lists)
            ' Only the current view's entry changes. The other views keep the lists they were left
            ' on.
            ViewList(View) = Value
        End Set
    End Property

    Private Property LayoutSplit() As LayoutSplits
        Get
            ' The Vertical bit comes from the orientation, and Flipped is added when the grid sits
            ' in Panel2. For example, a vertical split with the grid on the right reads as
            ' Vertical Or Flipped, which is 3.
            LayoutSplit = If(spcBrowser.Orientation = Orientation.Vertical, LayoutSplits.Vertical, LayoutSplits.Horizontal)
            If spcBrowser.Panel2.Contains(Fgr) Then LayoutSplit = LayoutSplit Or LayoutSplits.Flipped
        End Get
        Set(ByVal Value As LayoutSplits)
            ' The panels keep their shares of the pane, and the browser its full screen.
            Dim Hidden As Boolean = ListHidden
            ' Both panels are shown before the share is read and the controls are moved, so the
            ' swap works on the full layout.
            spcBrowser.Panel1Collapsed = False
            spcBrowser.Panel2Collapsed = False
            Dim Share As Single = spcBrowser.SplitterPercent
            If (Value And LayoutSplits.Vertical) <> 0 Then
                spcBrowser.Orientation = Orientation.Vertical
            Else
                spcBrowser.Orientation = Orientation.Horizontal
            End If
            ' The panels are swapped only when the wanted Flipped bit differs from where the grid
            ' stands now. Setting the same flip again therefore changes nothing.
            If ((Value And LayoutSplits.Flipped) <> 0) <> spcBrowser.Panel2.Contains(Fgr) Then
                ' The list and the browser change panels.
                Dim First(spcBrowser.Panel1.Controls.Count - 1), Second(spcBrowser.Panel2.Controls.Count - 1) As Control
                spcBrowser.Panel1.Controls.CopyTo(First, 0)
                spcBrowser.Panel2.Controls.CopyTo(Second, 0)
                spcBrowser.Panel1.Controls.AddRange(Second)
                spcBrowser.Panel2.Controls.AddRange(First)
                ' The paddings trade places too, so each piece of content keeps its own margins.
                Dim Padding As Padding = spcBrowser.Panel1.Padding
                spcBrowser.Panel1.Padding = spcBrowser.Panel2.Padding
                spcBrowser.Panel2.Padding = Padding
                ' The share is mirrored, so 0.3 becomes 0.7 and each panel's content keeps its
                ' size after the panels trade places.
                Share = 1 - Share
            End If
            spcBrowser.SplitterPercent = Share
            ' This collapses the list's panel again if it was hidden before, now on the list's new
            ' side.
            ListHidden = Hidden
            ' The three menu checks follow the new value. Horizontal is checked whenever the
            ' Vertical bit is clear.
            tsmViewHorizontal.Checked = ((Value And LayoutSplits.Vertical) = 0)
            tsmViewVertical.Checked = ((Value And LayoutSplits.Vertical) <> 0)
            tsmViewFlip.Checked = ((Value And LayoutSplits.Flipped) <> 0)
        End Set
    End Property

    ''' <summary>
    ''' The browser fills the pane and the list's panel is collapsed (Browser > Full screen).
    ''' </summary>
    Private Property ListHidden() As Boolean
        Get
            ' This reads the collapse state of whichever panel holds the grid, so it stays correct
            ' after a flip.
            Return If(spcBrowser.Panel2.Contains(Fgr), spcBrowser.Panel2Collapsed, spcBrowser.Panel1Collapsed)
        End Get
        Set(ByVal Value As Boolean)
            If spcBrowser.Panel2.Contains(Fgr) Then
                spcBrowser.Panel2Collapsed = Value
            Else
                spcBrowser.Panel1Collapsed = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden files can be shown or left out in the Manager's file list only.
    ''' </summary>
    Private ReadOnly Property CanHide() As Boolean
        Get
            ' File is the Manager's folder listing. No other list returns True.
            Return List = Lists.File
        End Get
    End Property

#End Region

#Region "Form"

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The database folder is checked before the settings and the data are loaded, and
        ' everything below reads Setting.
        CheckDBFolder()
        Setting.Load()
        DB.Load()

        ' Anything but a registered copy keeps the limit of two threads.
        Dim Registered As Boolean = (New Registration(Product).GetState() = Registration.States.Registered)
        ' Items 3 to 8 stay disabled unless the copy is registered. SetThreads later tests
        ' tsmNewsThreads3.Enabled, so this loop must run before it.
        For Each Item As ToolStripMenuItem In New ToolStripMenuItem() {tsmNewsThreads3, tsmNewsThreads4, tsmNewsThreads5, tsmNewsThreads6, tsmNewsThreads7, tsmNewsThreads8}
            Item.Enabled = Registered
        Next

        With Setting.Main.Form
            ' Bounds are restored only when a saved size is positive, so with no saved size the
            ' designer's size stays. A saved minimized state is not restored.
            If .Width > 0 AndAlso .Height > 0 Then Me.Bounds = New Rectangle(.Left, .Top, .Width, .Height)
            If .WindowState <> FormWindowState.Minimized Then Me.WindowState = .WindowState
        End With
        With Setting.Main.Layout
            tsmViewToolbar.Checked = .ToolBarVisible
            tstMain.Visible = .ToolBarVisible
            tsmViewWindowBar.Checked = .WindowBarVisible
            tstWindow.Visible = .WindowBarVisible
            tsmViewSpeedbar.Checked = .SpeedBarVisible
            spcSpeedbar.Panel2Collapsed = Not .SpeedBarVisible
            tsmHelpHelp.Checked = .HelpVisible
            spcHelpbar.Panel2Collapsed = Not .HelpVisible
            ' The LayoutSplit setter also checks the Horizontal, Vertical and Flip menu items.
            LayoutSplit = .Split
        End With
        With Setting.Main.Browser
            Browser.AutoFit = .AutoFit
            Browser.Zoom = .Zoom
            Browser.Ratio = .Ratio
        End With
        tsmNewsThreadsPause.Checked = Setting.Main.Other.Pause
        tsmViewThumbnails.Checked = Setting.Main.List.ThumbsVisible
        tsmViewPathBar.Checked = True

        ' One entry per view. ViewList must exist before Psl.Path is set, because the PathChanged
        ' handler writes the Manager's entry whenever it is raised.
        ViewList = New Lists() {Lists.Server, Lists.Account, Lists.Newsgroup, Lists.Search, Lists.NzbDownload, Lists.Queue, Lists.Library, Lists.File}
        Psl.Path = Setting.Main.Other.ManagerPath
        ' With no saved Manager path, the Manager view starts on the drive list instead of a
        ' folder.
        If Psl.Path = String.Empty Then ViewList(Views.Manager) = Lists.Drive
        ' View is set before ShowView so that the List property reads the saved view's entry from
        ' the start.
        View = Setting.Main.Layout.View

        ' Servers are registered and the thread count set before any job is queued.
        RegisterServers()
        SetThreads(Setting.Main.Other.Threads)
        ' The saved download queue is queued again in its old order; finished items are left.
        Dim Items As New List(Of QueueItem)
        ' Only entries with Result None are queued again, so finished and failed entries stay in
        ' DB.Queue without a job. Their Result is not Article, so Queued is True and ArticleQueue
        ' does not add them to the saved queue a second time.
        For Each Item As QueueItem In DB.Queue
            If Item.Result = Nntp.Results.None Then Items.Add(Item)
        Next
        ' Sorting by Order restores the old queue order, since the saved entries may be listed in
        ' any order.
        Items.Sort(Function(a, b) a.Order.CompareTo(b.Order))
        For Each Item As QueueItem In Items
            ArticleQueue(Item.Id, Item.Subject, Item.Source, Item.Priority, Item.Size, Item.Issue, Item.Path)
        Next
        ' AccountReset also runs from Tmr_Tick whenever AccountEvery says so.
        AccountReset()

        ' The tray icon carries the window title and stays visible until the closing teardown
        ' hides it.
        Nfi.Text = Me.Text
        Nfi.Visible = True
        Tmr.Start()
        ' ShowView comes last so the grid is built only after settings, servers and queue are all
        ' loaded.
        ShowView(View)
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        With Setting.Main.Layout
            ' Splitter distances are restored here rather than in Load, once the containers have
            ' their shown sizes. Each one is applied only when it is positive and smaller than its
            ' container's extent, and for the browser split that extent is the width when vertical
            ' and the height when horizontal.
            If .SplitSpeedBar > 0 AndAlso .SplitSpeedBar < spcSpeedbar.Height Then spcSpeedbar.SplitterDistance = .SplitSpeedBar
            If .SplitHelpBar > 0 AndAlso .SplitHelpBar < spcHelpbar.Width Then spcHelpbar.SplitterDistance = .SplitHelpBar
            If .SplitBrowser > 0 AndAlso .SplitBrowser < If(spcBrowser.Orientation = Orientation.Vertical, spcBrowser.Width, spcBrowser.Height) Then spcBrowser.SplitterDistance = .SplitBrowser
        End With

        ' A second registration check. An expired trial only gets this notice, since Load already
        ' kept the thread items disabled.
        If New Registration(Product).GetState() = Registration.States.Expired Then
            MessageForm.Open("The trial period of 30 days has expired.|The number of threads and concurrent downloads|stays limited to 2 until you register.", "OK", MessageForm.Images.Information, Me)
        End If

        ' Option Compare Text makes Like ignore case, so "DB=..." is skipped as well. Every other
        ' argument is passed to NzbOpenQuery.
        For Each arg As String In My.Application.CommandLineArgs
            If Not arg Like "db=*" Then NzbOpenQuery(arg)
        Next

        ' Jobs restored from the saved queue start downloading at once.
        If Manager.Jobs.Pending > 0 Then ManagerStart()
    End Sub

    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The first close request is cancelled. Quit is posted with BeginInvoke so it runs after
        ' this handler returns, not inside the Closing event.
        If Not Quitting Then
            ' Quit saves the state and closes the window again, then with Quitting set.
            e.Cancel = True
            BeginInvoke(New MethodInvoker(Sub() Quit(False, False, False)))
        Else
            ' Second pass: downloads and file processing stop, the browser is cleared and the open
            ' newsgroup's articles are closed. The tray icon is hidden so it does not stay in the
            ' notification area.
            Manager.Threads.Stop()
            FileProcessor.Cancel()
            Browser.Clear()
            If CurrentNewsgroup <> String.Empty Then DB.Articles.Close(CurrentNewsgroup)
            Nfi.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The keys the menus only show as text, taken when no modifier is pressed and the Criteria
    ''' box has no focus. There, Enter runs the search.
    ''' </summary>
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Keys with a modifier are left to the menus' own shortcuts.
        If e.Modifiers <> Keys.None Then Exit Sub
        ' In the Criteria box only Enter is taken; every other key goes to the box.
        If Criteria.ContainsFocus Then
            If e.KeyCode = Keys.Return Then
                CriteriaSearchNow()
                e.Handled = True
                e.SuppressKeyPress = True
            End If
            Exit Sub
        End If
        ' Other text boxes keep Back, Delete, Home, End and Space for editing.
        If TypeOf ActiveControl Is TextBoxBase Then Exit Sub

        ' Keys map to menu items, so a key obeys the same Enabled state as its menu item.
        Dim Item As ToolStripMenuItem = Nothing
        Select Case e.KeyCode
            Case Keys.NumPad4 : Item = tsmBrowserRewind
            Case Keys.NumPad5 : Item = tsmBrowserPlay
            Case Keys.NumPad6 : Item = tsmBrowserForward
            Case Keys.NumPad7 : Item = tsmBrowserSlowMotion
            Case Keys.NumPad8 : Item = tsmBrowserOriginalSpeed
            Case Keys.NumPad9 : Item = tsmBrowserFastMotion
            Case Keys.Back : Item = tsmGotoClose
            Case Keys.Return : Item = tsmGotoEnter
            Case Keys.Home : Item = tsmGotoFirst
            Case Keys.Up : Item = tsmGotoPrevious
            Case Keys.Down : Item = tsmGotoNext
            Case Keys.End : Item = tsmGotoLast
            Case Keys.Delete : Item = tsmEditDelete
            Case Keys.Space : Item = tsmEditToggle
            Case Keys.Pause : Item = tsmNewsThreadsPause
        End Select
        If Item IsNot Nothing Then
            If Item.Enabled Then Item.PerformClick()
            ' The key is consumed even when its item is disabled, so the grid or browser never
            ' acts on it as well.
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tmr.Tick
        ' Static, so it is created once and keeps its state from tick to tick.
        Static AccountEvery As New Every(60, Every.Modes.Interval)

        ' The speed is read once so the label and the speed bar show the same value.
        Dim Speed As Long = Manager.Speed
        tslSpeed.Text = Strings.Count(CLng(KB(Speed)))
        SpeedBar.Add(CInt(KB(Speed)))
        tslPending.Text = Strings.Count(Manager.Jobs.Pending)
        tslFileProcessor.Text = Strings.Count(FileProcessor.Count)
        ' Progress is shown only while the browse job runs. Once it ends, the label keeps its last
        ' text or the result that Manager_JobCompleted wrote there.
        If Browsing.Job IsNot Nothing AndAlso Browsing.Job.Ended = Date.MinValue Then
            tslBrowser.Text = Strings.Progress(Browsing.Job.Received, Browsing.Job.Tag.Size)
        End If
        Dim Headers As Long
        ' The Headers figure is the sum of Remote over every servergroup.
        For Each Servergroup As ServergroupItem In DB.Servergroup
            Headers += Servergroup.Remote
        Next
        tslHeaders.Text = Strings.Count(Headers)
        StatusbarIndex()

        Select Case View
            Case Views.Nzb
                ' The NZB list is repainted whole, so a download that ended shows its last state;
                ' a file list only while its NZB downloads.
                For Each Nzb As NzbItem In DB.Nzb
                    If Nzb.Busy OrElse List = Lists.NzbDownload Then NzbRepaint(Nzb)
                Next
            ' Only rows of jobs that have started and not ended are repainted. Full is False, so
            ' their Id, description and size are left as they are.
            Case Views.Queue
                For Each Row As FastGrid.Row In Fgr.Rows
                    Dim Job As Manager.JobItem = DirectCast(Row.Tag, Manager.JobItem)
                    If Job.Started <> Date.MinValue AndAlso Job.Ended = Date.MinValue Then QueueProgress(Job, Row, False)
                Next
        End Select

        ' The account reset check runs here as well as in Load.
        If AccountEvery.True Then AccountReset()

        If (QuitWhen = QuitForm.Whens.Time AndAlso Now >= QuitTime) OrElse
           (QuitWhen = QuitForm.Whens.QueueComplete AndAlso Manager.Jobs.Pending = 0 AndAlso Manager.Threads.State = Manager.ThreadsHandler.States.Idle) Then
            ' The timer stops first so that later ticks cannot call Quit a second time.
            Tmr.Stop()
            Quit(False, False, True)
        End If
    End Sub

    ''' <summary>
    ''' The window comes back from the tray. Show alone would leave a minimized window minimized.
    ''' </summary>
    Private Sub Nfi_MouseDoubleClick() Handles Nfi.MouseDoubleClick, Nfi.BalloonTipClicked
        Show()
        If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
        Activate()
    End Sub

#End Region

#Region "Grid"

    Private Sub Fgr_CurrentRowChanged() Handles Fgr.CurrentRowChanged
        ' The index label follows the cursor.
        StatusbarIndex()
        ' Files are shown in the browser as the cursor moves; articles only on Enter.
        If List = Lists.File OrElse List = Lists.Library Then EnterItem()
        SetState()
    End Sub

    ''' <summary>
    ''' A double click does what Enter does, and only when Enter is enabled.
    ''' </summary>
    Private Sub Fgr_DoubleClick() Handles Fgr.DoubleClick
        If tsmGotoEnter.Enabled Then tsmGotoEnter.PerformClick()
    End Sub

    ''' <summary>
    ''' The menus and buttons are updated after the grid is sorted.
    ''' </summary>
    Private Sub Fgr_Sorted() Handles Fgr.Sorted
        SetState()
    End Sub

    ''' <summary>
    ''' A single menu is reused; its items are rebuilt on every button click in the Search view.
    ''' </summary>
    Private CriteriaSources As New ContextMenuStrip

    Private Sub Criteria_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Criteria.ButtonClick
        ' Outside the Search view the button simply searches.
        If View <> Views.Search Then
            CriteriaSearchNow()
            Exit Sub
        End If
        ' In the Search view the button chooses where results come from: the local headers
        ' (Setting.Main.Search.Source 0) or a web provider (1 and up); choosing one searches.
        Dim names As New List(Of String)({"Local headers"})
        names.AddRange(NzbSearch.GetProviderNames())
        CriteriaSources.Items.Clear()
        ' Each item's Tag is its index, which is the value stored as the Source. For example, the
        ' second web provider has index 2, and the current source's item is checked.
        For i = 0 To names.Count - 1
            Dim item = CriteriaSources.Items.Add(names(i), Nothing, AddressOf CriteriaSource_Click)
            item.Tag = i
            DirectCast(item, ToolStripMenuItem).Checked = (i = Setting.Main.Search.Source)
        Next
        ' The menu opens above and to the left of the box's right edge.
        CriteriaSources.Show(Criteria, New Point(Criteria.Width, 0), ToolStripDropDownDirection.AboveLeft)
    End Sub

    Private Sub CriteriaSource_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Choosing a source saves it and then searches with it.
        Setting.Main.Search.Source = CInt(DirectCast(sender, ToolStripItem).Tag)
        CriteriaSearchNow()
    End Sub

    Private Sub Psl_PathChanged(ByVal sender As PathSelector, ByVal SelectedPath As String) Handles Psl.PathChanged
        ' The path is saved at once so it is restored on the next start.
        Setting.Main.Other.ManagerPath = SelectedPath
        ' An empty path means the drive list, anything else the folder list.
        ViewList(Views.Manager) = If(SelectedPath = String.Empty, Lists.Drive, Lists.File)
        ' The grid is rebuilt only when the Manager view is showing; otherwise the next ShowView
        ' builds it.
        If View = Views.Manager Then tsmViewRefresh.PerformClick()
    End Sub

    Private Sub OrderBy_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Tag is the column index set by AddColumn. A checked item sorts descending and an
        ' unchecked one ascending.
        Dim Item As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim Order As SortOrder = SortOrder.Ascending
        If Item.Checked Then Order = SortOrder.Descending
        Fgr.Sort(CInt(Item.Tag), Order)
        SetState()
    End Sub

    Private Sub StatusbarListCount(ByVal Total As Integer)
        ' Total is 0 for lists that do not set it, so they show only their row count. When Total
        ' is larger, both are shown, for example "40 / 120" for 40 search results shown out of
        ' 120.
        If Total > Fgr.Rows.Count Then
            tslList.Text = Strings.Count(Fgr.Rows.Count) & " / " & Strings.Count(Total)
        Else
            tslList.Text = Strings.Count(Fgr.Rows.Count)
        End If
    End Sub

    Private Sub StatusbarIndex()
        If Fgr.CurrentRow Is Nothing Then
            tslIndex.Text = String.Empty
        Else
            ' The index shown is 1-based: the first row shows 1.
            tslIndex.Text = Strings.Count(Fgr.CurrentRow.Index + 1)
        End If
    End Sub

#End Region

#Region "Lists"

    ''' <summary>
    ''' The column whose text finds a list's current row again after a refresh.
    ''' </summary>
    Private Shared Function KeyColumn(ByVal List As Lists) As String
        ' The text in this column is saved in CurrentRowText and looked up again with FindFirst.
        ' Article, Search and NzbFile all fall to the Subject column.
        Select Case List
            Case Lists.Server : Return "Server"
            Case Lists.Account : Return "Account"
            Case Lists.Newsgroup : Return "Newsgroup"
            Case Lists.Group : Return "Group"
            Case Lists.NzbDownload : Return "Title"
            Case Lists.Queue : Return "Id"
            Case Lists.Library, Lists.File : Return "File"
            Case Lists.Drive : Return "Drive"
            Case Else : Return "Subject"
        End Select
    End Function

    Private Sub ShowView(ByVal NewView As Views)
        ' The toolbar checks, the path bar and the status label follow the view, and the refresh
        ' builds the grid for this view's saved list.
        View = NewView
        ' The path bar shows only in the Manager view, and only while View > Path bar is checked.
        Psl.Visible = (View = Views.Manager) AndAlso tsmViewPathBar.Checked
        tsbServer.Checked = (View = Views.Server)
        tsbAccount.Checked = (View = Views.Account)
        tsbNewsgroup.Checked = (View = Views.Newsgroup)
        tsbSearch.Checked = (View = Views.Search)
        tsbNzb.Checked = (View = Views.Nzb)
        tsbQueue.Checked = (View = Views.Queue)
        tsbLibrary.Checked = (View = Views.Library)
        tsbManager.Checked = (View = Views.Manager)
        tslView.Text = Translate(View.ToString)
        tsmViewRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' Builds the grid of the current list: its columns, the Order by menu and its rows. The row
    ''' that was current is found again by its key text.
    ''' </summary>
    Private Sub tsmViewRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewRefresh.Click, tsbRefresh.Click
        ' Total stays 0 unless the Search or Queue list sets it.
        Dim Total As Integer
        ' Built from this list's saved criteria. Every filter tests Exists before Match, so a list
        ' with no criteria shows all its rows.
        Dim Crt As New Criteria(Setting.Main.List.Criteria(List))
        Dim All As Boolean = Setting.Main.List.All(List)

        ' A folder's current row is kept only while that folder is still the one to show.
        If ShownList >= 0 AndAlso Fgr.CurrentRow IsNot Nothing AndAlso (ShownList <> Lists.File OrElse IO.Path.GetDirectoryName(CStr(Fgr.CurrentRow.Tag)) = Psl.Path) Then
            CurrentRowText(ShownList) = CStr(Fgr.CurrentRow.Value(KeyColumn(CType(ShownList, Lists))))
        End If
        ' The Criteria box is reloaded only when the list changes, so refreshing the same list
        ' keeps whatever has been typed.
        If List <> ShownList Then Criteria.Text = Setting.Main.List.Criteria(List)

        Cursor = Cursors.WaitCursor
        ' Static: this captures the grid's row height on the first refresh, and that height is
        ' restored whenever thumbnails are off.
        Static RowHeight As Integer = Fgr.RowHeight
        Dim Thumbnails As Boolean = tsmViewThumbnails.Checked AndAlso (List = Lists.File OrElse List = Lists.Library)
        ' Thumbnail rows are the thumbnail height plus 4 pixels.
        Fgr.RowHeight = If(Thumbnails, Thumbs.Size.Height + 4, RowHeight)
        ' Columns and the Order by items are rebuilt on every refresh, since every list has its
        ' own set.
        Fgr.Rows.Clear()
        Fgr.Columns.Clear()
        tsmViewOrderBy.DropDownItems.Clear()
        ' Column names are the keys used by Row.Value, FindFirst and KeyColumn. Only their shown
        ' text is translated.
        Select Case List
            Case Lists.Server
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Server", FastGrid.Types.Text, 200)
                AddColumn("Port", FastGrid.Types.Number)
                AddColumn("Connections", FastGrid.Types.Number)
                AddColumn("Accounts", FastGrid.Types.Text)
                AddColumn("Priority", FastGrid.Types.Text)
                AddColumn("Received", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Remark", FastGrid.Types.Text, 200)
            Case Lists.Account
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Account", FastGrid.Types.Text, 200)
                AddColumn("Username", FastGrid.Types.Text)
                AddColumn("Downloaded", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Reset", FastGrid.Types.Date).Format = Formats.DateTime
                AddColumn("Priority", FastGrid.Types.Text)
                AddColumn("Remark", FastGrid.Types.Text, 200)
            Case Lists.Newsgroup
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Newsgroup", FastGrid.Types.Text, 300)
                AddColumn("Local", FastGrid.Types.Number)
                AddColumn("Remote", FastGrid.Types.Number)
                AddColumn("Updated", FastGrid.Types.Date).Format = Formats.DateTime
            Case Lists.Group
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Group", FastGrid.Types.Text, 300)
                AddColumn("Articles", FastGrid.Types.Number)
                AddColumn("Size", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Date", FastGrid.Types.Date).Format = Formats.DateTime
            ' Articles and search results share columns; search results also get the newsgroups
            ' they were found in.
            Case Lists.Article, Lists.Search
                AddColumn("S", FastGrid.Types.Image, 24)
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Subject", FastGrid.Types.Text, 400)
                AddColumn("Size", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Date", FastGrid.Types.Date).Format = Formats.DateTime
                AddColumn("Author", FastGrid.Types.Text)
                AddColumn("Parts", FastGrid.Types.Number)
                If List = Lists.Search Then AddColumn("Newsgroup", FastGrid.Types.Text)
            Case Lists.NzbDownload
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Title", FastGrid.Types.Text, 300)
                AddColumn("Size", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Progress", FastGrid.Types.Text)
                AddColumn("Speed", FastGrid.Types.Number)
                AddColumn("Remain", FastGrid.Types.Date)
                AddColumn("Host", FastGrid.Types.Text)
                AddColumn("Date", FastGrid.Types.Date).Format = Formats.DateTime
            Case Lists.NzbFile
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Subject", FastGrid.Types.Text, 400)
                AddColumn("Poster", FastGrid.Types.Text)
                AddColumn("Newsgroups", FastGrid.Types.Text)
            Case Lists.Queue
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Id", FastGrid.Types.Number)
                AddColumn("Description", FastGrid.Types.Text, 300)
                AddColumn("Size", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Priority", FastGrid.Types.Text)
                AddColumn("Progress", FastGrid.Types.Text)
                AddColumn("Result", FastGrid.Types.Text)
                AddColumn("Started", FastGrid.Types.Date).Format = Formats.DateTime
                AddColumn("Ended", FastGrid.Types.Date).Format = Formats.DateTime
            Case Lists.Library
                ' With thumbnails, the icon column is as wide as a thumbnail plus 4 pixels.
                AddColumn("I", FastGrid.Types.Image, If(Thumbnails, Thumbs.Size.Width + 4, 24))
                AddColumn("File", FastGrid.Types.Text, 300)
                AddColumn("Folder", FastGrid.Types.Text, 200)
                AddColumn("Volume", FastGrid.Types.Text)
            Case Lists.File
                AddColumn("I", FastGrid.Types.Image, If(Thumbnails, Thumbs.Size.Width + 4, 24))
                AddColumn("File", FastGrid.Types.Text, 300)
                AddColumn("Size", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Date", FastGrid.Types.Date).Format = Formats.DateTime
                AddColumn("Type", FastGrid.Types.Text)
            Case Lists.Drive
                AddColumn("I", FastGrid.Types.Image, 24)
                AddColumn("Drive", FastGrid.Types.Text, 200)
                AddColumn("Label", FastGrid.Types.Text)
                AddColumn("Size", FastGrid.Types.Number).Format = Formats.Size
                AddColumn("Free", FastGrid.Types.Number).Format = Formats.Size
        End Select

        Select Case List
            Case Lists.Server
                For Each Server As ServerItem In DB.Server
                    If Crt.Exists AndAlso Not Crt.Match(Server.Host) Then Continue For
                    ListServerItem(Fgr.Rows.Add, Server)
                Next
            Case Lists.Account
                For Each Account As AccountItem In DB.Account
                    If Crt.Exists AndAlso Not Crt.Match(Account.Name) Then Continue For
                    ListAccountItem(Fgr.Rows.Add, Account)
                Next
            Case Lists.Newsgroup
                ' With All, also the newsgroups of the servers' lists not subscribed yet.
                Dim Subscribed As New List(Of String)(DB.Newsgroup.Subscribed)
                For Each Name As String In Subscribed
                    If Crt.Exists AndAlso Not Crt.Match(Name) Then Continue For
                    ListNewsgroupItem(Fgr.Rows.Add, Name, True)
                Next
                If All Then
                    For Each Item As NewsgroupItem In DB.Newsgroup
                        If Subscribed.Contains(Item.Name) OrElse (Crt.Exists AndAlso Not Crt.Match(Item.Name)) Then Continue For
                        ListNewsgroupItem(Fgr.Rows.Add, Item.Name, False)
                    Next
                End If
            Case Lists.Group
                ListGroups(All, Crt)
            Case Lists.Article
                ' Within a group, the group list's All counts too, so its articles are all shown.
                If CurrentGroup IsNot Nothing Then All = All OrElse Setting.Main.List.All(Lists.Group)
                ' Article is Nothing while no newsgroup is open, and then the list stays empty.
                If Article IsNot Nothing Then
                    For Each Item As ArticleItem In Article
                        ' Articles of size 0 are never shown. Read ones show only with All, and
                        ' inside an entered group only that group's articles are listed.
                        If Item.Size = 0 OrElse (Item.Read AndAlso Not All) Then Continue For
                        If CurrentGroup IsNot Nothing AndAlso ArticleGroup(Item) <> CurrentGroup Then Continue For
                        If Crt.Exists AndAlso Not Crt.Match(Item.Subject.Text) Then Continue For
                        ListArticleItem(Fgr.Rows.Add, Item)
                    Next
                End If
            Case Lists.Search
                ' The Criteria filter is not applied to search results; read results show only
                ' with All.
                For Each Item As ArticleItem In Search
                    If Item.Read AndAlso Not All Then Continue For
                    Dim Row As FastGrid.Row = Fgr.Rows.Add
                    ListArticleItem(Row, Item)
                    Row.Value("Newsgroup") = String.Join(", ", Item.Search.Newsgroups.ToArray)
                Next
                Total = SearchTotalCount
            Case Lists.NzbDownload
                For Each Nzb As NzbItem In DB.Nzb
                    ' A Progress of 1 or more means finished; those rows show only with All.
                    If (Nzb.Progress >= 1 AndAlso Not All) OrElse (Crt.Exists AndAlso Not Crt.Match(Nzb.Title)) Then Continue For
                    ListNzbDownloadItem(Fgr.Rows.Add, Nzb)
                Next
            Case Lists.NzbFile
                If CurrentNzb IsNot Nothing Then
                    For Each File As NzbItem.File In CurrentNzb.Files
                        If Crt.Exists AndAlso Not Crt.Match(File.Subject) Then Continue For
                        ListNzbFileItem(Fgr.Rows.Add, File)
                    Next
                End If
            Case Lists.Queue
                For Each Job As Manager.JobItem In Manager.Jobs
                    ' Finished jobs show only with All, while Total counts every job, so the
                    ' status bar can read, for example, "3 / 10".
                    If (Job.State = Manager.JobItem.States.Done AndAlso Not All) OrElse (Crt.Exists AndAlso Not Crt.Match(Common.JobDescription(Job))) Then Continue For
                    QueueProgress(Job, Fgr.Rows.Add, True)
                Next
                Total = Manager.Jobs.Count
            Case Lists.Library
                For Each Item As LibraryItem In DB.Library
                    For Each PathItem As LibraryItem.PathItem In Item.Pathes
                        For Each Index As LibraryItem.PathItem.IndexItem In PathItem.Indexes
                            ' Each index covers Count consecutive file numbers from Start, so
                            ' Start 10 and Count 3 give files 10, 11 and 12. Continue For here
                            ' continues this innermost loop.
                            For i As Integer = Index.Start To Index.Start + Index.Count - 1
                                Dim Name As String = Item.GetFilenameOf(i)
                                If Crt.Exists AndAlso Not Crt.Match(Name) Then Continue For
                                With Fgr.Rows.Add
                                    .Tag = IO.Path.Combine(PathItem.Name, Name)
                                    ' The Tag is the full path, which ThumbOrIcon and Thumbs_Ready
                                    ' use to match thumbnails to rows.
                                    .Value("I") = ThumbOrIcon(CStr(.Tag), TypeList.Item(Name).Image)
                                    .Value("File") = Name
                                    .Value("Folder") = PathItem.Name
                                    .Value("Volume") = PathItem.Volume
                                End With
                            Next
                        Next
                    Next
                Next
            Case Lists.File
                ListFolder(Psl.Path, Crt)
            Case Lists.Drive
                For Each Drive As IO.DriveInfo In IO.DriveInfo.GetDrives
                    If Crt.Exists AndAlso Not Crt.Match(Drive.Name) Then Continue For
                    With Fgr.Rows.Add
                        .Tag = Drive.RootDirectory.FullName
                        .Value("I") = Icons.Drive
                        .Value("Drive") = Drive.Name
                        ' A drive that is not ready throws when its label or size is read. The
                        ' empty Catch keeps the row with only its icon and name.
                        Try
                            .Value("Label") = Drive.VolumeLabel
                            .Value("Size") = KB(Drive.TotalSize)
                            .Value("Free") = KB(Drive.AvailableFreeSpace)
                        Catch
                        End Try
                    End With
                Next
        End Select

        ' ShownList is set only once the grid is built, so the next refresh saves key text for the
        ' right list.
        ShownList = List
        Dim Current As FastGrid.Row = Nothing
        ' The row is found by its saved key text. Without a match the first row becomes current,
        ' and in an empty grid nothing does.
        If CurrentRowText(List) IsNot Nothing Then Current = Fgr.FindFirst(CurrentRowText(List), KeyColumn(List))
        If Current Is Nothing AndAlso Fgr.Rows.Count > 0 Then Current = Fgr.Rows(0)
        Fgr.CurrentRow = Current
        Cursor = Cursors.Default

        StatusbarListCount(Total)
        StatusbarIndex()
        SetState()
    End Sub

    ''' <summary>
    ''' Adds a grid column and its Order by item, whose Tag is the column index.
    ''' </summary>
    Private Function AddColumn(ByVal Name As String, ByVal Type As FastGrid.Types, Optional ByVal Width As Integer = 100) As FastGrid.Column
        ' The width defaults to 100 when not given.
        Dim Column As FastGrid.Column = Fgr.Columns.Add(Name, Type, Width)
        Column.Text = Translate(Name)
        Dim Item As New ToolStripMenuItem(Column.Text, Nothing, AddressOf OrderBy_Click)
        ' OrderBy_Click sorts by this index, so each column and its menu item must stay added
        ' together.
        Item.Tag = Column.Index
        tsmViewOrderBy.DropDownItems.Add(Item)
        Return Column
    End Function

    Private Sub ListServerItem(ByVal Row As FastGrid.Row, ByVal Server As ServerItem)
        Row.Tag = Server
        ' The icon shows failure and the colour shows a Disabled priority, each independently.
        Row.Value("I") = If(Server.IsFailed, Icons.ServerFailed, Icons.Server)
        Row.Value("Server") = Server.Host
        Row.Value("Port") = Server.Port
        Row.Value("Connections") = Server.Connections
        ' With no accounts the cell stays empty.
        If Server.Accounts IsNot Nothing Then Row.Value("Accounts") = String.Join(", ", Server.Accounts)
        Row.Value("Priority") = Strings.Priority(Server.Priority)
        Row.Value("Received") = KB(Server.Received)
        Row.Value("Remark") = Server.Remark
        Row.ForeColor = If(Server.Priority = Common.Priorities.Disabled, Setting.Options.Appearance.Colors.DisabledItems, Setting.Options.Appearance.Colors.NormalItems)
    End Sub

    Private Sub ListAccountItem(ByVal Row As FastGrid.Row, ByVal Account As AccountItem)
        Row.Tag = Account
        Row.Value("I") = If(Account.IsFailed, Icons.AccountFailed, Icons.Account)
        Row.Value("Account") = Account.Name
        Row.Value("Username") = Account.Username
        Row.Value("Downloaded") = KB(Account.Downloaded)
        Row.Value("Reset") = Account.Reset
        Row.Value("Priority") = Strings.Priority(Account.Priority)
        Row.Value("Remark") = Account.Remark
        Row.ForeColor = If(Account.Priority = Common.Priorities.Disabled, Setting.Options.Appearance.Colors.DisabledItems, Setting.Options.Appearance.Colors.NormalItems)
    End Sub

    ''' <summary>
    ''' A newsgroup with the articles kept and still to fetch on all its servers; one not
    ''' subscribed with the count of the servers' list, greyed.
    ''' </summary>
    Private Sub ListNewsgroupItem(ByVal Row As FastGrid.Row, ByVal Name As String, ByVal Subscribed As Boolean)
        ' Local and Remote are summed over every servergroup of this newsgroup, and Updated keeps
        ' the newest date. With no servergroups, Updated stays at Date.MinValue.
        Dim Local, Remote As Integer
        Dim Updated As Date
        For Each Servergroup As ServergroupItem In DB.Servergroup
            If Servergroup.Newsgroup = Name Then
                Local += Servergroup.Local
                Remote += Servergroup.Remote
                If Servergroup.Updated > Updated Then Updated = Servergroup.Updated
            End If
        Next
        Dim Item As NewsgroupItem = DB.Newsgroup(Name)
        If Item IsNot Nothing Then
            Row.Value("I") = Item.Image
            ' A newsgroup not subscribed shows its own Count from the servers' list instead of the
            ' summed Remote.
            If Not Subscribed Then Remote = Item.Count
        Else
            ' A name not found in the newsgroup list gets the plain newsgroup icon.
            Row.Value("I") = Icons.Newsgroup
        End If
        Row.ForeColor = If(Subscribed, Setting.Options.Appearance.Colors.NormalItems, Setting.Options.Appearance.Colors.DisabledItems)
        Row.Value("Newsgroup") = Name
        Row.Value("Local") = Local
        Row.Value("Remote") = Remote
        Row.Value("Updated") = Updated
    End Sub

    ''' <summary>
    ''' One row per group of the open newsgroup's articles, with their count, size and newest date.
    ''' </summary>
    Private Sub ListGroups(ByVal All As Boolean, ByVal Crt As Criteria)
        If Article Is Nothing Then Exit Sub
        ' Groups are keyed ignoring case, so "Holiday" and "holiday" share one row.
        Dim Groups As New Dictionary(Of String, FastGrid.Row)(StringComparer.OrdinalIgnoreCase)
        For Each Item As ArticleItem In Article
            ' The same filter as the Article list, so a group's count matches what entering it
            ' shows. The Article list also honours the Group list's All.
            If Item.Size = 0 OrElse (Item.Read AndAlso Not All) Then Continue For
            Dim Name As String = ArticleGroup(Item)
            If Crt.Exists AndAlso Not Crt.Match(Name) Then Continue For
            Dim Row As FastGrid.Row = Nothing
            ' A group's row is made by its first article, starting at 0 articles, 0.0 size and
            ' that article's date.
            If Not Groups.TryGetValue(Name, Row) Then
                Row = Fgr.Rows.Add
                Row.Value("I") = Icons.Folder
                Row.Value("Group") = Name
                Row.Value("Articles") = 0
                Row.Value("Size") = 0.0
                Row.Value("Date") = Item.Issue
                Groups.Add(Name, Row)
            End If
            Row.Value("Articles") += 1
            Row.Value("Size") += KB(Item.Size)
            ' The Date column keeps the newest issue date among the group's articles.
            If Item.Issue > Row.Value("Date") Then Row.Value("Date") = Item.Issue
        Next
    End Sub

    Private Sub ListArticleItem(ByVal Row As FastGrid.Row, ByVal Item As ArticleItem)
        Row.Tag = Item
        ' The queue icon takes precedence over the highlight icon.
        If Queued(Item.Id) Then
            Row.Value("S") = Icons.Queue
        ElseIf Item.Highlite Then
            Row.Value("S") = Icons.Highlight
        Else
            Row.Value("S") = Nothing
        End If
        Row.Value("I") = TypeList.Item(Item.Subject.Filename).Image
        Row.Value("Subject") = Item.Subject.Text
        Row.Value("Size") = KB(Item.Size)
        Row.Value("Date") = Item.Issue
        Row.Value("Author") = Item.Name
        Row.Value("Parts") = Item.Parts
        ' Read articles are greyed, and Enter repaints the row through here once it marks the
        ' article read.
        Row.ForeColor = If(Item.Read, Setting.Options.Appearance.Colors.DisabledItems, Setting.Options.Appearance.Colors.NormalItems)
    End Sub

    Private Sub ListNzbDownloadItem(ByVal Row As FastGrid.Row, ByVal Nzb As NzbItem)
        Row.Tag = Nzb
        Row.Value("I") = Icons.NZB
        Row.Value("Title") = Nzb.Title
        Row.Value("Size") = KB(Nzb.Size)
        ' Progress is scaled to thousandths: 0.4567 becomes 457 of 1000 after CLng rounds it.
        Row.Value("Progress") = Strings.Progress(CLng(Nzb.Progress * 1000), 1000)
        ' Speed and time left come from what came in since the download was first painted busy;
        ' when it ends they are cleared as NzbStartStop clears them.
        Static Begun As New Dictionary(Of NzbItem, KeyValuePair(Of Date, Double))
        If Not Nzb.Busy Then
            ' The entry is removed only when the NZB has stopped being busy, and only then are
            ' Speed and Remain cleared.
            If Begun.Remove(Nzb) Then Row.Value("Speed") = 0 : Row.Value("Remain") = Date.MinValue
        ElseIf Not Begun.ContainsKey(Nzb) Then
            Begun(Nzb) = New KeyValuePair(Of Date, Double)(Now, Nzb.Progress)
        Else
            Dim Speed As Double = (Nzb.Progress - Begun(Nzb).Value) * Nzb.Size / (Now - Begun(Nzb).Key).TotalSeconds
            ' Speed must be above 0. A stalled download keeps its last figures, and no division by
            ' a zero speed happens. Remain is a duration built from a zero Date plus the seconds
            ' left.
            If Speed > 0 Then Row.Value("Speed") = CLng(KB(Speed)) : Row.Value("Remain") = Duration(New Date().AddSeconds((1 - Nzb.Progress) * Nzb.Size / Speed))
        End If
        Row.Value("Host") = Nzb.Host
        Row.Value("Date") = Nzb.Date
        ' Busy downloads use the processing colour.
        Row.ForeColor = If(Nzb.Busy, Setting.Options.Appearance.Colors.ProcessItems, Setting.Options.Appearance.Colors.NormalItems)
    End Sub

    Private Sub ListNzbFileItem(ByVal Row As FastGrid.Row, ByVal File As NzbItem.File)
        Row.Tag = File
        ' A failed file shows the error icon instead of its file type's icon.
        Row.Value("I") = If(File.Failed, Icons.Error, TypeList.Item(New Subject(File.Subject).Filename).Image)
        Row.Value("Subject") = File.Subject
        Row.Value("Poster") = File.Poster
        Row.Value("Newsgroups") = String.Join(", ", File.Newsgroups.ToArray)
    End Sub

    ''' <summary>
    ''' Paints a queue row. Full also paints what does not change while the job runs.
    ''' </summary>
    Private Sub QueueProgress(ByVal Job As Manager.JobItem, ByVal Row As FastGrid.Row, ByVal Full As Boolean)
        ' Full is True when the row is first added. Tmr_Tick and Manager_JobCompleted repaint with
        ' False.
        If Full Then
            Row.Tag = Job
            ' Id is the job index plus 1, and Manager_JobCompleted finds the row by this value.
            Row.Value("Id") = Job.Index + 1
            Row.Value("Description") = Common.JobDescription(Job)
            Row.Value("Size") = KB(Job.Tag.Size)
        End If
        Select Case Job.Command
            Case Manager.JobItem.Commands.Article : Row.Value("I") = Icons.QueueArticle
            Case Manager.JobItem.Commands.List : Row.Value("I") = Icons.QueueList
            Case Manager.JobItem.Commands.Xover : Row.Value("I") = Icons.QueueXover
            Case Manager.JobItem.Commands.Post : Row.Value("I") = Icons.QueuePost
            Case Else : Row.Value("I") = Icons.Queue
        End Select
        If Job.Ended <> Date.MinValue Then
            ' An ended job replaces its command icon with ok, when its Result is Article or None,
            ' or with failed for any other Result.
            Row.Value("I") = If(Job.Result = Nntp.Results.Article OrElse Job.Result = Nntp.Results.None, Icons.QueueOk, Icons.QueueFailed)
        End If
        Row.Value("Priority") = Strings.Priority(Job.Priority)
        ' A post receives only the server's replies: once it went through, all of it was sent.
        Row.Value("Progress") = Strings.Progress(If(Job.Command = Manager.JobItem.Commands.Post AndAlso Job.Ended <> Date.MinValue AndAlso Job.Result = Nntp.Results.None, Job.Tag.Size, Job.Received), Job.Tag.Size)
        Row.Value("Result") = Job.Message
        Row.Value("Started") = Job.Started
        Row.Value("Ended") = Job.Ended
        ' Done jobs are greyed, and they stay listed only with All.
        Row.ForeColor = If(Job.State = Manager.JobItem.States.Done, Setting.Options.Appearance.Colors.DisabledItems, Setting.Options.Appearance.Colors.NormalItems)
    End Sub

    ''' <summary>
    ''' The folders, then the files of a Manager folder. Hidden ones only with View > Hidden.
    ''' </summary>
    Private Sub ListFolder(ByVal Path As String, ByVal Crt As Criteria)
        ' An empty path or a folder that no longer exists leaves the list empty.
        If Path = String.Empty OrElse Not IO.Directory.Exists(Path) Then Exit Sub
        Dim Folder As New IO.DirectoryInfo(Path)
        Try
            Dim Subfolders As IO.DirectoryInfo() = Folder.GetDirectories
            Dim Filelist As IO.FileInfo() = Folder.GetFiles
            ' Folders and files are sorted apart by name, ignoring case, and folders come first.
            Array.Sort(Subfolders, Function(a, b) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
            Array.Sort(Filelist, Function(a, b) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
            ' Criteria filters only the files. Folders are always listed so the user can still
            ' move through them.
            For Each Info As IO.DirectoryInfo In Subfolders
                If (Info.Attributes And IO.FileAttributes.Hidden) <> 0 AndAlso Not tsmViewHidden.Checked Then Continue For
                With Fgr.Rows.Add
                    .Tag = Info.FullName
                    .Value("I") = Icons.Folder
                    .Value("File") = Info.Name
                    .Value("Date") = Info.LastWriteTime
                    .Value("Type") = Strings.Folder
                End With
            Next
            For Each Info As IO.FileInfo In Filelist
                If (Info.Attributes And IO.FileAttributes.Hidden) <> 0 AndAlso Not tsmViewHidden.Checked Then Continue For
                If Crt.Exists AndAlso Not Crt.Match(Info.Name) Then Continue For
                Dim Kind As TypeList.TypeItem = TypeList.Item(Info.Name)
                With Fgr.Rows.Add
                    .Tag = Info.FullName
                    .Value("I") = ThumbOrIcon(Info.FullName, Kind.Image)
                    .Value("File") = Info.Name
                    .Value("Size") = KB(Info.Length)
                    .Value("Date") = Info.LastWriteTime
                    .Value("Type") = Kind.Text
                    ' Files that FileProcessor is working on get the processing colour.
                    ' FileProcessor_ItemDone either restores it or removes the row.
                    If FileProcessor.Involved(Info.FullName) Then .ForeColor = Setting.Options.Appearance.Colors.ProcessItems
                End With
            Next
        Catch ex As UnauthorizedAccessException
        End Try
    End Sub

    ''' <summary>
    ''' With View > Thumbnails, the picture of an image file once made; until then its icon.
    ''' </summary>
    Private Function ThumbOrIcon(ByVal Filename As String, ByVal Icon As Image) As Image
        ' With thumbnails off, the type icon is always used.
        If Not tsmViewThumbnails.Checked Then Return Icon
        Dim Picture As Image = Thumbs(Filename)
        If Picture IsNot Nothing Then Return Picture
        ' A missing thumbnail is requested and the icon stands in until Thumbs_Ready delivers the
        ' picture.
        Thumbs.Add(Filename)
        Return Icon
    End Function

    Private Sub Thumbs_Ready(ByVal sender As Thumbnails, ByVal Filename As String, ByVal Thumbnail As Image) Handles Thumbs.Ready
        ' Thumbnails arriving after the list changed, or after thumbnails were turned off, are
        ' dropped.
        If Not tsmViewThumbnails.Checked OrElse (List <> Lists.File AndAlso List <> Lists.Library) Then Exit Sub
        For Each Row As FastGrid.Row In Fgr.Rows
            ' Every row with this path gets the thumbnail, not only the first.
            If CStr(Row.Tag) = Filename Then Row.Value("I") = Thumbnail
        Next
    End Sub

    ''' <summary>
    ''' A file name without its numbering: movie.part01.rar, movie.vol00+01.par2 and movie.r00 are movie.
    ''' </summary>
    Private Shared Function SeriesName(ByVal Name As String) As String
        ' Nothing gives an empty string, so every article still gets a group.
        If Name Is Nothing Then Return String.Empty
        ' An optional .partNN or .volNN+NN is removed together with a final extension of 1 to 4
        ' letters or digits. So archive.tar.gz becomes archive.tar, and a name with no extension
        ' stays as it is.
        Return System.Text.RegularExpressions.Regex.Replace(Name, "(\.(part|vol)[0-9+]+)?(\.[a-z0-9]{1,4})$", String.Empty, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' The group an article belongs to under the current View > Group by.
    ''' </summary>
    Private Function ArticleGroup(ByVal Item As ArticleItem) As String
        Select Case Setting.Main.List.GroupBy
            ' Dates are grouped by day, written year first so the groups sort in time order as
            ' text.
            Case GroupBys.Date : Return Item.Issue.ToString("yyyy-MM-dd")
            Case GroupBys.Author : Return Item.Name
            ' The file name is used when the subject has one, else the whole subject text.
            Case GroupBys.Series : Return SeriesName(If(Item.Subject.Filename, Item.Subject.Text))
            Case GroupBys.Type : Return TypeList.Item(Item.Subject.Filename).Text
            Case GroupBys.Post : Return Item.Subject.Posting
            Case Else : Return String.Empty
        End Select
    End Function

#End Region

#Region "Manager"

    Private Sub RegisterServers()
        ' The manager's servers are replaced by DB.Server in its Sorted order.
        Manager.Servers.Clear()
        For Each Server As ServerItem In DB.Server.Sorted
            Manager.Servers.Add(Server)
        Next
    End Sub

    ''' <summary>
    ''' Sets the number of download threads; more than two only in a registered copy.
    ''' </summary>
    Private Sub SetThreads(ByVal Count As Integer)
        Dim Items As ToolStripMenuItem() = {tsmNewsThreads1, tsmNewsThreads2, tsmNewsThreads3, tsmNewsThreads4, tsmNewsThreads5, tsmNewsThreads6, tsmNewsThreads7, tsmNewsThreads8}
        ' The count is clamped to 1 through 8, then to 2 when item 3 is disabled. So a saved 6 on
        ' an unregistered copy becomes 2, and 0 becomes 1.
        If Count < 1 Then Count = 1
        If Count > Items.Length Then Count = Items.Length
        If Count > 2 AndAlso Not tsmNewsThreads3.Enabled Then Count = 2
        Manager.Threads.Maximum = Count
        ' The clamped value is what gets saved, and exactly one menu item is checked.
        Setting.Main.Other.Threads = Count
        For i As Integer = 0 To Items.Length - 1
            Items(i).Checked = (i + 1 = Count)
        Next
    End Sub

    ''' <summary>
    ''' Queues an article for download into Path (Nothing: the servergroup's or the download
    ''' folder). Downloads outside the temporary folder are kept in the saved queue until done.
    ''' </summary>
    Public Function ArticleQueue(ByVal Id As Integer, ByVal Subject As String, ByVal Source As Source, ByVal Priority As Common.Priorities, ByVal Size As Long, ByVal Issue As Date, ByVal Path As String) As Manager.JobItem
        ' The tag carries what the job needs to fetch and store the article. Name starts empty.
        Dim Tag As New JobTag
        Tag.Id = Id
        Tag.Source = Source
        Tag.Size = Size
        Tag.Path = Path
        Tag.Name = String.Empty
        ' Downloads into the temporary folder, used by the browser, are never saved. Any other
        ' download is saved once, while Queued is False. A downloaded article (Result Article)
        ' counts as not queued, so it is saved again when queued again.
        If Path <> Folders.Temporary AndAlso Not Queued(Id) Then
            DB.Queue.Add(Id, Subject, Size, Issue, Source, Priority, Path)
        End If
        ' The job is returned so that Enter can keep it as the browse job.
        Return Manager.Jobs.Add(Manager.JobItem.Commands.Article, Priority, Tag)
    End Function

    Private Sub QueueCancel(ByVal Job As Manager.JobItem)
        ' After cancelling, an article job's saved entry is trashed if it is still queued.
        ' Manager_JobCompleted skips cancelled jobs, so their result is never written.
        Job.Cancel()
        If Job.Command = Manager.JobItem.Commands.Article Then
            If Queued(Job.Tag.Id) Then DB.Queue(Job.Tag.Id).Trash()
        End If
        ' Once the cancelled job is no longer the browse job, Tmr_Tick stops showing its progress.
        If Job Is Browsing.Job Then Browsing.Job = Nothing
    End Sub

    ''' <summary>
    ''' Keeps a job's result in the saved queue; a downloaded article stays with Result Article.
    ''' </summary>
    Private Sub QueueResult(ByVal Id As Integer, ByVal Result As Nntp.Results)
        Dim Item As QueueItem = DB.Queue(Id)
        ' An Id with no saved entry, such as a temporary download, is ignored.
        If Item Is Nothing Then Exit Sub
        Item.Result = Result
    End Sub

    ''' <summary>
    ''' True while the article waits or failed in the saved queue; one downloaded (Result Article) is done.
    ''' </summary>
    Private Function Queued(ByVal Id As Integer) As Boolean
        ' Returns True for an entry waiting (Result None) or failed. It is False for a downloaded
        ' entry and for an Id with no entry.
        Dim Item As QueueItem = DB.Queue(Id)
        Return Item IsNot Nothing AndAlso Item.Result <> Nntp.Results.Article
    End Function

    ''' <summary>
    ''' Gives a newsgroup a servergroup on every server that has none for it yet.
    ''' </summary>
    Private Sub CreateServergroupsByNewsgroup(ByVal Newsgroup As String)
        For Each Server As ServerItem In DB.Server
            Dim Found As Boolean = False
            For Each Servergroup As ServergroupItem In DB.Servergroup
                ' Option Compare Text makes both comparisons ignore case.
                If Servergroup.Server = Server.Host AndAlso Servergroup.Newsgroup = Newsgroup Then
                    Found = True
                    Exit For
                End If
            Next
            ' A server gets a servergroup only when none matches both its host and the newsgroup,
            ' so calling this again adds no duplicates.
            If Not Found Then DB.Servergroup.Add(Server.Host, Newsgroup)
        Next
    End Sub

    ''' <summary>
    ''' Adds the paths on the clipboard to the current list (NZB files or library folders) without
    ''' a dialog. Returns False when there is nothing to add.
    ''' </summary>
    Private Function AddByClip() As Boolean
        ' Only file paths on the clipboard count, such as files copied in Explorer.
        If Not Clipboard.ContainsFileDropList Then Return False
        Dim Paths As Specialized.StringCollection = Clipboard.GetFileDropList
        Select Case List
            Case Lists.NzbDownload
                Dim Added As Boolean
                For Each Path As String In Paths
                    ' Option Compare Text makes ".NZB" match as well. The result is True only when
                    ' at least one NzbOpen call succeeded.
                    If IO.Path.GetExtension(Path) = ".nzb" AndAlso NzbOpen(Path) Then Added = True
                Next
                Return Added
            Case Lists.Library
                For Each Path As String In Paths
                    If IO.Directory.Exists(Path) Then
                        ' Folders are added with every file FileEnum gives for them, recursing
                        ' with True. Plain files are added directly, and paths that no longer
                        ' exist are skipped.
                        For Each Item As FileItem In New FileEnum(Path, True)
                            DB.Library.Add(Item.FullName)
                        Next
                    ElseIf IO.File.Exists(Path) Then
                        DB.Library.Add(Path)
                    End If
                Next
                tsmViewRefresh.PerformClick()
                ' True whenever the clipboard held any path, even if none of them could be added.
                Return Paths.Count > 0
        End Select
        Return False
    End Function

    Private Sub Manager_ArticleReceived(ByVal sender As Manager, ByVal Job As Manager.JobItem) Handles Manager.ArticleReceived
        ' Every received article goes to MessageSave.
        MessageSave(Job)
    End Sub

    ''' <summary>
    ''' Keeps a failed article in the saved queue with its result and repaints what the job changed.
    ''' </summary>
    Private Sub Manager_JobCompleted(ByVal sender As Manager, ByVal Job As Manager.JobItem) Handles Manager.JobCompleted
        ' A failed article job writes its result to the saved queue, so it stays queued but is not
        ' requeued on the next start. Downloaded and cancelled jobs are left out.
        If Job.Command = Manager.JobItem.Commands.Article AndAlso Job.Result <> Nntp.Results.Article AndAlso Job.State <> Manager.JobItem.States.Cancelled Then
            QueueResult(Job.Tag.Id, Job.Result)
            ' The browser label shows why the browsed article failed.
            If Job Is Browsing.Job Then tslBrowser.Text = Strings.Result(Job.Result)
        End If
        If View = Views.Queue Then
            ' The row is found by its Id, which is the job index plus 1. A job filtered out of the
            ' list has no row and is skipped.
            Dim Row As FastGrid.Row = Fgr.FindFirst(Job.Index + 1, "Id")
            If Row IsNot Nothing Then QueueProgress(Job, Row, False)
        ElseIf Job.Command <> Manager.JobItem.Commands.Article AndAlso (List = Lists.Newsgroup OrElse List = Lists.Server OrElse List = Lists.Account) Then
            tsmViewRefresh.PerformClick()
        End If
    End Sub

    Private Sub FileProcessor_ItemDone(ByVal sender As FileProcessor, ByVal Item As FileProcessor.Item) Handles FileProcessor.ItemDone
        tslFileProcessor.Text = Strings.Count(FileProcessor.Count)
        ' Only the folder list shows processing colours.
        If List <> Lists.File Then Exit Sub
        For Each Row As FastGrid.Row In Fgr.Rows
            If CStr(Row.Tag) = Item.Source Then
                ' Only the first row with the item's source path is changed. After a copy the
                ' source remains and regains its normal colour; for any other command the row is
                ' removed.
                If Item.Command = FileProcessor.Commands.Copy Then
                    Row.ForeColor = Setting.Options.Appearance.Colors.NormalItems
                Else
                    Row.Remove()
                End If
                Exit For
            End If
        Next
    End Sub

    Private Sub FileProcessor_Completed(ByVal sender As FileProcessor, ByVal Cancelled As Boolean) Handles FileProcessor.Completed
        tslFileProcessor.Text = Strings.Count(FileProcessor.Count)
        ' After processing ends, the Manager folder is listed again so new and moved files appear.
        If View = Views.Manager Then tsmViewRefresh.PerformClick()
    End Sub

#End Region

#Region "Go to"

    Private Sub OpenNewsgroup(ByVal Name As String)
        ' The previous newsgroup's articles are closed before the next one is opened.
        If CurrentNewsgroup <> String.Empty Then DB.Articles.Close(CurrentNewsgroup)
        CurrentNewsgroup = Name
        Article = DB.Articles.Open(Name)
        CurrentGroup = Nothing
        ' The caller refreshes the grid. The list depends on Group by: ungrouped goes straight to
        ' the articles, grouped to the groups.
        List = If(Setting.Main.List.GroupBy = GroupBys.None, Lists.Article, Lists.Group)
    End Sub

    Private Sub CloseNewsgroup()
        ' The newsgroup name is cleared after closing, so a second call closes nothing.
        If CurrentNewsgroup <> String.Empty Then DB.Articles.Close(CurrentNewsgroup)
        CurrentNewsgroup = String.Empty
        Article = Nothing
        CurrentGroup = Nothing
        List = Lists.Newsgroup
    End Sub

    ''' <summary>
    ''' Enters the current item: a newsgroup, group, NZB, drive or folder opens its inner list; an
    ''' article, search result or file is shown in the browser.
    ''' </summary>
    Private Sub tsmGotoEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoEnter.Click, tsbEnter.Click
        Dim Row As FastGrid.Row = Fgr.CurrentRow
        If Row Is Nothing Then Exit Sub
        ' The help pane follows the command.
        Help.Browse("gotoenter")
        Select Case List
            Case Lists.Newsgroup
                OpenNewsgroup(CStr(Row.Value("Newsgroup")))
                tsmViewRefresh.PerformClick()
            Case Lists.Group
                ' The group's name filters the Article list through ArticleGroup.
                CurrentGroup = CStr(Row.Value("Group"))
                List = Lists.Article
                tsmViewRefresh.PerformClick()
            Case Lists.NzbDownload
                CurrentNzb = DirectCast(Row.Tag, NzbItem)
                List = Lists.NzbFile
                tsmViewRefresh.PerformClick()
            Case Lists.Drive
                ' Setting the path raises PathChanged, which switches to the folder list and
                ' refreshes.
                Psl.Path = CStr(Row.Tag)
            Case Lists.File
                ' A folder row is recognised by holding the Icons.Folder image itself. Thumbnails
                ' are made only for files, so they never match.
                If Row.Value("I") Is Icons.Folder Then
                    Psl.Path = CStr(Row.Tag)
                Else
                    PlayBrowser(CStr(Row.Tag))
                End If
            Case Lists.Library
                PlayBrowser(CStr(Row.Tag))
            Case Lists.Article, Lists.Search
                Dim Item As ArticleItem = DirectCast(Row.Tag, ArticleItem)
                ' Web search results have no source to fetch; File > Save retrieves their NZB.
                If Item.Source Is Nothing Then Exit Sub
                ' A browse download still running is cancelled, so only one runs at a time.
                If Browsing.Job IsNot Nothing AndAlso Browsing.Job.Ended = Date.MinValue Then QueueCancel(Browsing.Job)
                Browser.Clear()
                tslBrowser.Text = String.Empty
                Browsing.Message = Nothing
                Browsing.Queue.Clear()
                ' The other selected articles wait in Browsing.Queue to be shown after this one.
                For Each Selected As FastGrid.Row In Fgr.SelectedRows.Items
                    If Selected IsNot Row AndAlso DirectCast(Selected.Tag, ArticleItem).Source IsNot Nothing Then Browsing.Queue.Add(DirectCast(Selected.Tag, ArticleItem))
                Next
                ' An article already in the saved queue keeps its own destination (Nothing), while
                ' any other goes to the temporary folder and is not saved. Either way it is queued
                ' at the highest priority.
                Dim Folder As String = If(Queued(Item.Id), Nothing, Folders.Temporary)
                Browsing.Job = ArticleQueue(Item.Id, Item.Subject.Text, Item.Source, Common.Priorities.Highest, Item.Size, Item.Issue, Folder)
                ' The read mark is painted at once, along with the queue icon if there is one.
                Item.Read = True
                ListArticleItem(Row, Item)
                ManagerStart()
        End Select
        SetState()
    End Sub

    ''' <summary>
    ''' Goes up a level: the browser back to the list, articles to groups or newsgroups, NZB files
    ''' to the NZBs, a folder to its parent and the top folder to the drives.
    ''' </summary>
    Private Sub tsmGotoClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoClose.Click, tsbClose.Click
        Help.Browse("gotoclose")
        ' When the list is hidden, Close only brings it back and does not go up a level.
        If ListHidden Then
            ListHidden = False
            Fgr.Focus()
            SetState()
            Exit Sub
        End If
        ' Each step up saves the name just left as the upper list's key text, so the refresh lands
        ' on it.
        Select Case List
            Case Lists.NzbFile
                CurrentNzb = Nothing
                List = Lists.NzbDownload
            Case Lists.Article
                If CurrentGroup IsNot Nothing Then
                    CurrentRowText(Lists.Group) = CurrentGroup
                    CurrentGroup = Nothing
                    List = Lists.Group
                Else
                    CurrentRowText(Lists.Newsgroup) = CurrentNewsgroup
                    CloseNewsgroup()
                End If
            Case Lists.Group
                CurrentRowText(Lists.Newsgroup) = CurrentNewsgroup
                CloseNewsgroup()
            Case Lists.File
                ' The folder's name becomes the key text of the parent's listing. A root such as
                ' C:\ has no parent, so its path becomes the drive list's key, which matches the
                ' drive's name.
                Dim Folder As New IO.DirectoryInfo(Psl.Path)
                Dim Parent As IO.DirectoryInfo = Folder.Parent
                CurrentRowText(Lists.File) = Folder.Name
                If Parent Is Nothing Then
                    CurrentRowText(Lists.Drive) = Psl.Path
                    Psl.Path = String.Empty
                Else
                    Psl.Path = Parent.FullName
                End If
                ' Setting the path already refreshes through PathChanged, so the refresh below is
                ' skipped.
                Exit Sub
            ' Other lists have no level above them.
            Case Else
                Exit Sub
        End Select
        tsmViewRefresh.PerformClick()
    End Sub

    Private Sub GotoRow(ByVal Index As Integer)
        ' Nothing happens on an empty grid. Other indexes are clamped, so Next on the last row
        ' stays on the last row.
        If Fgr.Rows.Count = 0 Then Exit Sub
        If Index < 0 Then Index = 0
        If Index > Fgr.Rows.Count - 1 Then Index = Fgr.Rows.Count - 1
        Fgr.CurrentRow = Fgr.Rows(Index)
        ' The new current row is scrolled to the middle of the grid.
        Fgr.CurrentRow.EnsureVisible(FastGrid.Row.Positions.Center)
        ' With the list hidden, the browser follows the cursor.
        If ListHidden Then EnterItem()
    End Sub

    Private Sub tsmGotoFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoFirst.Click
        GotoRow(0)
    End Sub

    Private Sub tsmGotoPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoPrevious.Click, tsbPrevious.Click
        ' With no current row, both Previous and Next go to the first row.
        If Fgr.CurrentRow Is Nothing Then GotoRow(0) Else GotoRow(Fgr.CurrentRow.Index - 1)
    End Sub

    Private Sub tsmGotoNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoNext.Click, tsbNext.Click
        If Fgr.CurrentRow Is Nothing Then GotoRow(0) Else GotoRow(Fgr.CurrentRow.Index + 1)
    End Sub

    Private Sub tsmGotoLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoLast.Click
        GotoRow(Fgr.Rows.Count - 1)
    End Sub

    Private Sub tsmGotoDownloads_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoDownloads.Click
        ' ShowView comes first, so the view is the Manager's when PathChanged refreshes for the
        ' new folder.
        ShowView(Views.Manager)
        Psl.Path = Setting.Options.Behavior.DownloadFolder
    End Sub

    Private Sub tsmGotoMyFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoMyFiles.Click
        ShowView(Views.Manager)
        Psl.Path = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    End Sub

    Private Sub tsmGotoDrives_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoDrives.Click
        ShowView(Views.Manager)
        Psl.Path = String.Empty
    End Sub

    Private Sub tsmGotoLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmGotoLocation.Click
        Dim Filename As String = CStr(Fgr.CurrentRow.Tag)
        ' The file's name is saved as the folder list's key text before switching, so the refresh
        ' of its folder selects the file.
        CurrentRowText(Lists.File) = IO.Path.GetFileName(Filename)
        ShowView(Views.Manager)
        Psl.Path = IO.Path.GetDirectoryName(Filename)
    End Sub

#End Region

#Region "Window"

    Private Sub tsmWindowServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowServer.Click, tsbServer.Click
        ' Each Window item and its toolbar button open one view, and ShowView also checks that
        ' view's button.
        ShowView(Views.Server)
    End Sub

    Private Sub tsmWindowAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowAccount.Click, tsbAccount.Click
        ShowView(Views.Account)
    End Sub

    Private Sub tsmWindowNewsgroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowNewsgroup.Click, tsbNewsgroup.Click
        ShowView(Views.Newsgroup)
    End Sub

    Private Sub tsmWindowSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowSearch.Click, tsbSearch.Click
        ShowView(Views.Search)
    End Sub

    Private Sub tsmWindowNzb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowNzb.Click, tsbNzb.Click
        ShowView(Views.Nzb)
    End Sub

    Private Sub tsmWindowQueue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowQueue.Click, tsbQueue.Click
        ShowView(Views.Queue)
    End Sub

    Private Sub tsmWindowLibrary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowLibrary.Click, tsbLibrary.Click
        ShowView(Views.Library)
    End Sub

    Private Sub tsmWindowManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWindowManager.Click, tsbManager.Click
        ShowView(Views.Manager)
    End Sub

#End Region

#Region "View"

    Private Sub tsmViewToolbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewToolbar.Click
        tsmViewToolbar.Checked = Not tsmViewToolbar.Checked
        ' The menu check and the toolbar's visibility are kept equal.
        tstMain.Visible = tsmViewToolbar.Checked
    End Sub

    Private Sub tsmViewWindowBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewWindowBar.Click
        tsmViewWindowBar.Checked = Not tsmViewWindowBar.Checked
        tstWindow.Visible = tsmViewWindowBar.Checked
    End Sub

    Private Sub tsmViewSpeedbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewSpeedbar.Click
        tsmViewSpeedbar.Checked = Not tsmViewSpeedbar.Checked
        ' The speed bar is the second panel of its split and is collapsed when unchecked.
        spcSpeedbar.Panel2Collapsed = Not tsmViewSpeedbar.Checked
    End Sub

    Private Sub tsmViewPathBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewPathBar.Click
        tsmViewPathBar.Checked = Not tsmViewPathBar.Checked
        ' Checking the path bar shows it only in the Manager view; ShowView applies the same rule.
        Psl.Visible = tsmViewPathBar.Checked AndAlso View = Views.Manager
    End Sub

    Private Sub tsmViewHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewHorizontal.Click
        ' Only the Flipped bit is kept, so 3 (vertical, flipped) becomes 2 (horizontal, flipped).
        LayoutSplit = LayoutSplit And LayoutSplits.Flipped
    End Sub

    Private Sub tsmViewVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewVertical.Click
        ' Vertical is set and the Flipped bit kept, so 2 becomes 3.
        LayoutSplit = LayoutSplits.Vertical Or (LayoutSplit And LayoutSplits.Flipped)
    End Sub

    Private Sub tsmViewFlip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewFlip.Click
        ' Xor toggles only the flip, so 1 becomes 3 and 3 becomes 1.
        LayoutSplit = LayoutSplit Xor LayoutSplits.Flipped
    End Sub

    Private Sub tsbLayout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLayout.Click
        ' The toolbar button toggles the orientation and keeps the flip, so 0 becomes 1 and 3
        ' becomes 2.
        LayoutSplit = LayoutSplit Xor LayoutSplits.Vertical
    End Sub

    Private Sub GroupBy(ByVal Value As GroupBys)
        Setting.Main.List.GroupBy = Value
        ' A group name from the old Group by means nothing under the new one, so it is cleared.
        CurrentGroup = Nothing
        ' The list changes only while a newsgroup is open. The new Group by applies when a
        ' newsgroup is next entered.
        If List = Lists.Article OrElse List = Lists.Group Then
            List = If(Value = GroupBys.None, Lists.Article, Lists.Group)
        End If
        tsmViewRefresh.PerformClick()
    End Sub

    Private Sub tsmViewGroupByNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewGroupByNone.Click, tsbGroupNone.Click
        GroupBy(GroupBys.None)
    End Sub

    Private Sub tsmViewGroupByDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewGroupByDate.Click, tsbGroupDate.Click
        GroupBy(GroupBys.Date)
    End Sub

    Private Sub tsmViewGroupByAuthor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewGroupByAuthor.Click, tsbGroupAuthor.Click
        GroupBy(GroupBys.Author)
    End Sub

    Private Sub tsmViewGroupBySeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewGroupBySeries.Click, tsbGroupSeries.Click
        GroupBy(GroupBys.Series)
    End Sub

    Private Sub tsmViewGroupByType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewGroupByType.Click, tsbGroupType.Click
        GroupBy(GroupBys.Type)
    End Sub

    Private Sub tsmViewGroupByPosting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewGroupByPosting.Click, tsbGroupPosting.Click
        GroupBy(GroupBys.Post)
    End Sub

    Private Sub tsmViewAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewAll.Click, tsbAll.Click
        ' All is saved per list, so each list keeps its own choice.
        Setting.Main.List.All(List) = Not Setting.Main.List.All(List)
        tsmViewRefresh.PerformClick()
    End Sub

    Private Sub tsmViewThumbnails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewThumbnails.Click
        ' The refresh resizes rows and columns and swaps icons for thumbnails.
        tsmViewThumbnails.Checked = Not tsmViewThumbnails.Checked
        tsmViewRefresh.PerformClick()
    End Sub

    Private Sub tsmViewHidden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewHidden.Click
        ' The refresh lists the folder again with or without hidden entries.
        tsmViewHidden.Checked = Not tsmViewHidden.Checked
        tsmViewRefresh.PerformClick()
    End Sub

#End Region

#Region "News"

    Private Sub tsmNewsThreadsPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsThreadsPause.Click, tsbPause.Click
        tsmNewsThreadsPause.Checked = Not tsmNewsThreadsPause.Checked
        ' Pausing stops the threads. Resuming clears AskForContinue and starts the manager again.
        If tsmNewsThreadsPause.Checked Then
            Manager.Threads.Stop()
        Else
            AskForContinue = False
            ManagerStart()
        End If
        SetState()
    End Sub

    Private Sub tsmNewsThreads_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsThreads1.Click, tsmNewsThreads2.Click, tsmNewsThreads3.Click, tsmNewsThreads4.Click, tsmNewsThreads5.Click, tsmNewsThreads6.Click, tsmNewsThreads7.Click, tsmNewsThreads8.Click
        ' The count is the number after the item's name prefix, so tsmNewsThreads5 gives 5, which
        ' SetThreads still clamps.
        SetThreads(CInt(DirectCast(sender, ToolStripMenuItem).Name.Substring("tsmNewsThreads".Length)))
    End Sub

    ''' <summary>
    ''' Shows the header of the browsed message as text.
    ''' </summary>
    Private Sub tsmNewsMessageHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNewsMessageHeader.Click
        If Browsing.Message Is Nothing Then Exit Sub
        ' Exactly one message menu item shows as checked.
        MessageCheck(tsmNewsMessageHeader)
        ShowText(Browsing.Message.Headers.ToString)
    End Sub

    ''' <summary>
    ''' Shows a body of the browsed message: an attachment from its file, a text body as text.
    ''' </summary>
    Private Sub tsmNewsMessageItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Item As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        If Browsing.Message Is Nothing Then Exit Sub
        MessageCheck(Item)
        ' The body is found by being the item's Tag itself. A named body is opened from its file
        ' in the job's folder; an unnamed body is shown as text.
        For Each Body As Message.BodyItem In Browsing.Message.Bodies
            If Body.Name <> String.Empty AndAlso Body Is Item.Tag Then
                PlayBrowser(Browsing.Job.Tag.Path & "\" & Body.Name)
                Exit Sub
            ElseIf Body.Name = String.Empty AndAlso Body Is Item.Tag Then
                ShowText(Body.ToString)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub MessageCheck(ByVal Checked As ToolStripMenuItem)
        For Each Item As ToolStripItem In tsmNewsMessage.DropDownItems
            ' Separators and other non-menu items are skipped; only the chosen item stays checked.
            If TypeOf Item Is ToolStripMenuItem Then DirectCast(Item, ToolStripMenuItem).Checked = (Item Is Checked)
        Next
    End Sub

    Private Sub ShowText(ByVal Text As String)
        ' The same file is overwritten each time, so only the latest text is kept.
        Dim Filename As String = IO.Path.Combine(Folders.Temporary, "message.txt")
        IO.File.WriteAllText(Filename, Text)
        PlayBrowser(Filename)
    End Sub

#End Region

#Region "Help and File"

    Private Sub tsmHelpHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmHelpHelp.Click, tsbHelp.Click
        tsmHelpHelp.Checked = Not tsmHelpHelp.Checked
        ' The help pane is the second panel of its split and is collapsed when unchecked.
        spcHelpbar.Panel2Collapsed = Not tsmHelpHelp.Checked
        SetState()
    End Sub

    Private Sub tsmFileQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFileQuit.Click, tslQuit.Click
        ' Quitting from the menu or the status bar passes different arguments to Quit than the
        ' window's close button or the timer.
        Quit(True, False, True)
    End Sub

#End Region

End Class
