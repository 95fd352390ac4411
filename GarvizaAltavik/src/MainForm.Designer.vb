Partial Public Class MainForm
  Inherits MyForm

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
    Me.mstMain = New System.Windows.Forms.MenuStrip
    Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileOpen = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileOpenWith = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileSave = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileSaveAs = New System.Windows.Forms.ToolStripMenuItem
    Me.tssFile1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmFileCopy = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileMove = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileBackup = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileGroup = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileUngroup = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileJoin = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileSplit = New System.Windows.Forms.ToolStripMenuItem
    Me.tssFile2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmFileFolderSize = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileUnpack = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmFileDatabase = New System.Windows.Forms.ToolStripMenuItem
    Me.tssFile3 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmFileQuit = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEdit = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditAdd = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditSet = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditDelete = New System.Windows.Forms.ToolStripMenuItem
    Me.tssEdit1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmEditCut = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditCopy = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditPaste = New System.Windows.Forms.ToolStripMenuItem
    Me.tssEdit2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmEditToggle = New System.Windows.Forms.ToolStripMenuItem
    Me.tssEdit3 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmEditSelectAll = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditInvertSelection = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditSelectSeries = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditSelectPost = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmEditSelectByIcon = New System.Windows.Forms.ToolStripMenuItem
    Me.tssEdit4 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmEditFind = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmView = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewToolbar = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewWindowBar = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewSpeedbar = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewPathBar = New System.Windows.Forms.ToolStripMenuItem
    Me.tssView1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmViewHorizontal = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewVertical = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewFlip = New System.Windows.Forms.ToolStripMenuItem
    Me.tssView2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmViewGroupBy = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewGroupByNone = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewGroupByDate = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewGroupByAuthor = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewGroupBySeries = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewGroupByType = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewGroupByPosting = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewOrderBy = New System.Windows.Forms.ToolStripMenuItem
    Me.tssView3 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmViewAll = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewThumbnails = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmViewHidden = New System.Windows.Forms.ToolStripMenuItem
    Me.tssView4 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmViewRefresh = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowser = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserPlay = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserRewind = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserForward = New System.Windows.Forms.ToolStripMenuItem
    Me.tssBrowser1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmBrowserSlowMotion = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserOriginalSpeed = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserFastMotion = New System.Windows.Forms.ToolStripMenuItem
    Me.tssBrowser2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmBrowserFit = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserWidth = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserSmaller = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserLarger = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowser50 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowser100 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowser200 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowserFullscreen = New System.Windows.Forms.ToolStripMenuItem
    Me.tssBrowser3 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmBrowserAutomaticRatio = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowser43 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmBrowser169 = New System.Windows.Forms.ToolStripMenuItem
    Me.tssBrowser4 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmBrowserPreview = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindow = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowServer = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowAccount = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowNewsgroup = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowSearch = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowNzb = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowQueue = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowLibrary = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmWindowManager = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGoto = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoClose = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoEnter = New System.Windows.Forms.ToolStripMenuItem
    Me.tssGoto1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmGotoFirst = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoPrevious = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoNext = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoLast = New System.Windows.Forms.ToolStripMenuItem
    Me.tssGoto2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmGotoDownloads = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoMyFiles = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoDrives = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmGotoLocation = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNews = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreadsPause = New System.Windows.Forms.ToolStripMenuItem
    Me.tssNewsThreads1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmNewsThreads1 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads2 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads3 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads4 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads5 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads6 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads7 = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsThreads8 = New System.Windows.Forms.ToolStripMenuItem
    Me.tssNews1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmNewsSubscribeNewsgroups = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsCountNewArticles = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsGetNewHeaders = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsRetryFailedArticles = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsDownloadNzb = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsDownloadNzbDummy = New System.Windows.Forms.ToolStripMenuItem
    Me.tssNews2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmNewsMessage = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsMessageHeader = New System.Windows.Forms.ToolStripMenuItem
    Me.tssNewsMessage1 = New System.Windows.Forms.ToolStripSeparator
    Me.tssNews3 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmNewsPost = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsReplyNewsgroup = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsEmailAuthor = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmNewsBlockAuthor = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmTools = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmToolsWizard = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmToolsRules = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmToolsCompleteness = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmToolsTest = New System.Windows.Forms.ToolStripMenuItem
    Me.tssTools1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmToolsReset = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmToolsLookup = New System.Windows.Forms.ToolStripMenuItem
    Me.tssTools2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmToolsStatistic = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmToolsOptions = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmHelpHelp = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmHelpFAQ = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmHelpAbout = New System.Windows.Forms.ToolStripMenuItem
    Me.tssHelp1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmHelpUpdate = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmHelpHomepage = New System.Windows.Forms.ToolStripMenuItem
    Me.tsmHelpPurchase = New System.Windows.Forms.ToolStripMenuItem
    Me.tssHelp2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsmHelpEmail = New System.Windows.Forms.ToolStripMenuItem
    Me.tstMain = New System.Windows.Forms.ToolStrip
    Me.tsbOpen = New System.Windows.Forms.ToolStripButton
    Me.tsbSave = New System.Windows.Forms.ToolStripButton
    Me.tsbSaveAs = New System.Windows.Forms.ToolStripButton
    Me.tsbUnpack = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip1 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbAdd = New System.Windows.Forms.ToolStripButton
    Me.tsbSet = New System.Windows.Forms.ToolStripButton
    Me.tsbDelete = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip2 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbToggle = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip3 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbFind = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip4 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbLayout = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip5 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbGroupNone = New System.Windows.Forms.ToolStripButton
    Me.tsbGroupDate = New System.Windows.Forms.ToolStripButton
    Me.tsbGroupAuthor = New System.Windows.Forms.ToolStripButton
    Me.tsbGroupSeries = New System.Windows.Forms.ToolStripButton
    Me.tsbGroupType = New System.Windows.Forms.ToolStripButton
    Me.tsbGroupPosting = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip6 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbAll = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip7 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbRefresh = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip8 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbClose = New System.Windows.Forms.ToolStripButton
    Me.tsbEnter = New System.Windows.Forms.ToolStripButton
    Me.tsbPrevious = New System.Windows.Forms.ToolStripButton
    Me.tsbNext = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip9 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbPause = New System.Windows.Forms.ToolStripButton
    Me.tsbSubscribeNewsgroups = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip10 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbRules = New System.Windows.Forms.ToolStripButton
    Me.tsbStatistic = New System.Windows.Forms.ToolStripButton
    Me.tsbOptions = New System.Windows.Forms.ToolStripButton
    Me.tssToolstrip11 = New System.Windows.Forms.ToolStripSeparator
    Me.tsbHelp = New System.Windows.Forms.ToolStripButton
    Me.sstMain = New System.Windows.Forms.StatusStrip
    Me.tslList = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslIndex = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslView = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslFileProcessor = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslBrowser = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslHeaders = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslPending = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslSpeed = New System.Windows.Forms.ToolStripStatusLabel
    Me.tslQuit = New System.Windows.Forms.ToolStripStatusLabel
    Me.tstWindow = New System.Windows.Forms.ToolStrip
    Me.tsbServer = New System.Windows.Forms.ToolStripButton
    Me.tsbAccount = New System.Windows.Forms.ToolStripButton
    Me.tsbNewsgroup = New System.Windows.Forms.ToolStripButton
    Me.tsbSearch = New System.Windows.Forms.ToolStripButton
    Me.tsbNzb = New System.Windows.Forms.ToolStripButton
    Me.tsbQueue = New System.Windows.Forms.ToolStripButton
    Me.tsbLibrary = New System.Windows.Forms.ToolStripButton
    Me.tsbManager = New System.Windows.Forms.ToolStripButton
    Me.spcSpeedbar = New Garviza.Common.SplitContainer
    Me.spcHelpbar = New Garviza.Common.SplitContainer
    Me.spcBrowser = New Garviza.Common.SplitContainer
    Me.Fgr = New Garviza.Common.FastGrid
    Me.Psl = New Garviza.Common.PathSelector
    Me.Criteria = New Garviza.Common.EntryBox
    Me.Browser = New Browser
    Me.cmsContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.Help = New HelpBrowser
    Me.SpeedBar = New Garviza.Common.SpeedBar
    Me.Tmr = New System.Windows.Forms.Timer(Me.components)
    Me.Nfi = New System.Windows.Forms.NotifyIcon(Me.components)
    Me.mstMain.SuspendLayout()
    Me.tstMain.SuspendLayout()
    Me.sstMain.SuspendLayout()
    Me.tstWindow.SuspendLayout()
    CType(Me.spcSpeedbar, System.Windows.Forms.SplitContainer).Panel1.SuspendLayout()
    CType(Me.spcSpeedbar, System.Windows.Forms.SplitContainer).Panel2.SuspendLayout()
    Me.spcSpeedbar.SuspendLayout()
    CType(Me.spcHelpbar, System.Windows.Forms.SplitContainer).Panel1.SuspendLayout()
    CType(Me.spcHelpbar, System.Windows.Forms.SplitContainer).Panel2.SuspendLayout()
    Me.spcHelpbar.SuspendLayout()
    CType(Me.spcBrowser, System.Windows.Forms.SplitContainer).Panel1.SuspendLayout()
    CType(Me.spcBrowser, System.Windows.Forms.SplitContainer).Panel2.SuspendLayout()
    Me.spcBrowser.SuspendLayout()
    Me.SuspendLayout()
    '
    'mstMain
    '
    Me.mstMain.ImageScalingSize = New System.Drawing.Size(17, 17)
    Me.mstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmEdit, Me.tsmView, Me.tsmBrowser, Me.tsmWindow, Me.tsmGoto, Me.tsmNews, Me.tsmTools, Me.tsmHelp})
    Me.mstMain.Location = New System.Drawing.Point(0, 0)
    Me.mstMain.Name = "mstMain"
    Me.mstMain.Size = New System.Drawing.Size(805, 28)
    Me.mstMain.TabIndex = 1
    '
    'tsmFile
    '
    Me.tsmFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFileOpen, Me.tsmFileOpenWith, Me.tsmFileSave, Me.tsmFileSaveAs, Me.tssFile1, Me.tsmFileCopy, Me.tsmFileMove, Me.tsmFileBackup, Me.tsmFileGroup, Me.tsmFileUngroup, Me.tsmFileJoin, Me.tsmFileSplit, Me.tssFile2, Me.tsmFileFolderSize, Me.tsmFileUnpack, Me.tsmFileDatabase, Me.tssFile3, Me.tsmFileQuit})
    Me.tsmFile.Image = CType(resources.GetObject("tsmFile.Image"), System.Drawing.Image)
    Me.tsmFile.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmFile.Name = "tsmFile"
    Me.tsmFile.Size = New System.Drawing.Size(44, 24)
    Me.tsmFile.Text = "&File"
    '
    'tsmFileOpen
    '
    Me.tsmFileOpen.Image = My.Resources.Resources.Open17
    Me.tsmFileOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmFileOpen.Name = "tsmFileOpen"
    Me.tsmFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
    Me.tsmFileOpen.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileOpen.Text = "&Open..."
    '
    'tsmFileOpenWith
    '
    Me.tsmFileOpenWith.Name = "tsmFileOpenWith"
    Me.tsmFileOpenWith.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
    Me.tsmFileOpenWith.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileOpenWith.Text = "Open &with..."
    '
    'tsmFileSave
    '
    Me.tsmFileSave.Image = My.Resources.Resources.Save17
    Me.tsmFileSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmFileSave.Name = "tsmFileSave"
    Me.tsmFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
    Me.tsmFileSave.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileSave.Text = "&Save"
    '
    'tsmFileSaveAs
    '
    Me.tsmFileSaveAs.Image = My.Resources.Resources.SaveAs17
    Me.tsmFileSaveAs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmFileSaveAs.Name = "tsmFileSaveAs"
    Me.tsmFileSaveAs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
    Me.tsmFileSaveAs.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileSaveAs.Text = "Save &as..."
    '
    'tssFile1
    '
    Me.tssFile1.Name = "tssFile1"
    Me.tssFile1.Size = New System.Drawing.Size(316, 6)
    '
    'tsmFileCopy
    '
    Me.tsmFileCopy.Name = "tsmFileCopy"
    Me.tsmFileCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
    Me.tsmFileCopy.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileCopy.Text = "&Copy..."
    '
    'tsmFileMove
    '
    Me.tsmFileMove.Name = "tsmFileMove"
    Me.tsmFileMove.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
    Me.tsmFileMove.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileMove.Text = "&Move..."
    '
    'tsmFileBackup
    '
    Me.tsmFileBackup.Name = "tsmFileBackup"
    Me.tsmFileBackup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
    Me.tsmFileBackup.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileBackup.Text = "&Backup..."
    '
    'tsmFileGroup
    '
    Me.tsmFileGroup.Name = "tsmFileGroup"
    Me.tsmFileGroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
    Me.tsmFileGroup.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileGroup.Text = "&Group"
    '
    'tsmFileUngroup
    '
    Me.tsmFileUngroup.Name = "tsmFileUngroup"
    Me.tsmFileUngroup.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
    Me.tsmFileUngroup.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileUngroup.Text = "&Ungroup"
    '
    'tsmFileJoin
    '
    Me.tsmFileJoin.Name = "tsmFileJoin"
    Me.tsmFileJoin.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
    Me.tsmFileJoin.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileJoin.Text = "&Join..."
    '
    'tsmFileSplit
    '
    Me.tsmFileSplit.Name = "tsmFileSplit"
    Me.tsmFileSplit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
    Me.tsmFileSplit.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileSplit.Text = "Sp&lit..."
    '
    'tssFile2
    '
    Me.tssFile2.Name = "tssFile2"
    Me.tssFile2.Size = New System.Drawing.Size(316, 6)
    '
    'tsmFileFolderSize
    '
    Me.tsmFileFolderSize.Name = "tsmFileFolderSize"
    Me.tsmFileFolderSize.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
    Me.tsmFileFolderSize.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileFolderSize.Text = "&Folder size"
    '
    'tsmFileUnpack
    '
    Me.tsmFileUnpack.Image = My.Resources.Resources.Archive17
    Me.tsmFileUnpack.Name = "tsmFileUnpack"
    Me.tsmFileUnpack.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
    Me.tsmFileUnpack.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileUnpack.Text = "Unpack..."
    '
    'tsmFileDatabase
    '
    Me.tsmFileDatabase.Name = "tsmFileDatabase"
    Me.tsmFileDatabase.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
    Me.tsmFileDatabase.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileDatabase.Text = "&Database..."
    '
    'tssFile3
    '
    Me.tssFile3.Name = "tssFile3"
    Me.tssFile3.Size = New System.Drawing.Size(316, 6)
    '
    'tsmFileQuit
    '
    Me.tsmFileQuit.Name = "tsmFileQuit"
    Me.tsmFileQuit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
    Me.tsmFileQuit.Size = New System.Drawing.Size(319, 24)
    Me.tsmFileQuit.Text = "&Quit..."
    '
    'tsmEdit
    '
    Me.tsmEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEditAdd, Me.tsmEditSet, Me.tsmEditDelete, Me.tssEdit1, Me.tsmEditCut, Me.tsmEditCopy, Me.tsmEditPaste, Me.tssEdit2, Me.tsmEditToggle, Me.tssEdit3, Me.tsmEditSelectAll, Me.tsmEditInvertSelection, Me.tsmEditSelectSeries, Me.tsmEditSelectPost, Me.tsmEditSelectByIcon, Me.tssEdit4, Me.tsmEditFind})
    Me.tsmEdit.Image = CType(resources.GetObject("tsmEdit.Image"), System.Drawing.Image)
    Me.tsmEdit.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmEdit.Name = "tsmEdit"
    Me.tsmEdit.Size = New System.Drawing.Size(47, 24)
    Me.tsmEdit.Text = "&Edit"
    '
    'tsmEditAdd
    '
    Me.tsmEditAdd.Image = My.Resources.Resources.Add17
    Me.tsmEditAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmEditAdd.Name = "tsmEditAdd"
    Me.tsmEditAdd.ShortcutKeys = System.Windows.Forms.Keys.Insert
    Me.tsmEditAdd.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditAdd.Text = "&Add..."
    '
    'tsmEditSet
    '
    Me.tsmEditSet.Image = My.Resources.Resources.Set17
    Me.tsmEditSet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmEditSet.Name = "tsmEditSet"
    Me.tsmEditSet.ShortcutKeyDisplayString = ""
    Me.tsmEditSet.ShortcutKeys = System.Windows.Forms.Keys.F2
    Me.tsmEditSet.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditSet.Text = "&Set..."
    '
    'tsmEditDelete
    '
    Me.tsmEditDelete.Image = My.Resources.Resources.Delete17
    Me.tsmEditDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmEditDelete.Name = "tsmEditDelete"
    Me.tsmEditDelete.ShortcutKeyDisplayString = "Del"
    Me.tsmEditDelete.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditDelete.Text = "&Delete..."
    '
    'tssEdit1
    '
    Me.tssEdit1.Name = "tssEdit1"
    Me.tssEdit1.Size = New System.Drawing.Size(330, 6)
    '
    'tsmEditCut
    '
    Me.tsmEditCut.Name = "tsmEditCut"
    Me.tsmEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
    Me.tsmEditCut.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditCut.Text = "&Cut"
    '
    'tsmEditCopy
    '
    Me.tsmEditCopy.Name = "tsmEditCopy"
    Me.tsmEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
    Me.tsmEditCopy.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditCopy.Text = "C&opy"
    '
    'tsmEditPaste
    '
    Me.tsmEditPaste.Name = "tsmEditPaste"
    Me.tsmEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
    Me.tsmEditPaste.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditPaste.Text = "&Paste"
    '
    'tssEdit2
    '
    Me.tssEdit2.Name = "tssEdit2"
    Me.tssEdit2.Size = New System.Drawing.Size(330, 6)
    '
    'tsmEditToggle
    '
    Me.tsmEditToggle.Image = My.Resources.Resources.Toggle17
    Me.tsmEditToggle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmEditToggle.Name = "tsmEditToggle"
    Me.tsmEditToggle.ShortcutKeyDisplayString = "Space"
    Me.tsmEditToggle.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditToggle.Text = "&Toggle"
    '
    'tssEdit3
    '
    Me.tssEdit3.Name = "tssEdit3"
    Me.tssEdit3.Size = New System.Drawing.Size(330, 6)
    '
    'tsmEditSelectAll
    '
    Me.tsmEditSelectAll.Name = "tsmEditSelectAll"
    Me.tsmEditSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
    Me.tsmEditSelectAll.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditSelectAll.Text = "S&elect all"
    '
    'tsmEditInvertSelection
    '
    Me.tsmEditInvertSelection.Name = "tsmEditInvertSelection"
    Me.tsmEditInvertSelection.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
    Me.tsmEditInvertSelection.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditInvertSelection.Text = "In&vert selection"
    '
    'tsmEditSelectSeries
    '
    Me.tsmEditSelectSeries.Name = "tsmEditSelectSeries"
    Me.tsmEditSelectSeries.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
    Me.tsmEditSelectSeries.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditSelectSeries.Text = "Se&lect series"
    '
    'tsmEditSelectPost
    '
    Me.tsmEditSelectPost.Name = "tsmEditSelectPost"
    Me.tsmEditSelectPost.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
    Me.tsmEditSelectPost.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditSelectPost.Text = "Select p&ost"
    '
    'tsmEditSelectByIcon
    '
    Me.tsmEditSelectByIcon.Name = "tsmEditSelectByIcon"
    Me.tsmEditSelectByIcon.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
    Me.tsmEditSelectByIcon.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditSelectByIcon.Text = "Select by &icon..."
    '
    'tssEdit4
    '
    Me.tssEdit4.Name = "tssEdit4"
    Me.tssEdit4.Size = New System.Drawing.Size(330, 6)
    '
    'tsmEditFind
    '
    Me.tsmEditFind.Image = My.Resources.Resources.Find17
    Me.tsmEditFind.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmEditFind.Name = "tsmEditFind"
    Me.tsmEditFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
    Me.tsmEditFind.Size = New System.Drawing.Size(333, 24)
    Me.tsmEditFind.Text = "&Find..."
    '
    'tsmView
    '
    Me.tsmView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmViewToolbar, Me.tsmViewWindowBar, Me.tsmViewSpeedbar, Me.tsmViewPathBar, Me.tssView1, Me.tsmViewHorizontal, Me.tsmViewVertical, Me.tsmViewFlip, Me.tssView2, Me.tsmViewGroupBy, Me.tsmViewOrderBy, Me.tssView3, Me.tsmViewAll, Me.tsmViewThumbnails, Me.tsmViewHidden, Me.tssView4, Me.tsmViewRefresh})
    Me.tsmView.Image = CType(resources.GetObject("tsmView.Image"), System.Drawing.Image)
    Me.tsmView.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmView.Name = "tsmView"
    Me.tsmView.Size = New System.Drawing.Size(53, 24)
    Me.tsmView.Text = "&View"
    '
    'tsmViewToolbar
    '
    Me.tsmViewToolbar.Name = "tsmViewToolbar"
    Me.tsmViewToolbar.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewToolbar.Text = "&Tool bar"
    '
    'tsmViewWindowBar
    '
    Me.tsmViewWindowBar.Name = "tsmViewWindowBar"
    Me.tsmViewWindowBar.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewWindowBar.Text = "&Window bar"
    '
    'tsmViewSpeedbar
    '
    Me.tsmViewSpeedbar.Name = "tsmViewSpeedbar"
    Me.tsmViewSpeedbar.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewSpeedbar.Text = "&Speed bar"
    '
    'tsmViewPathBar
    '
    Me.tsmViewPathBar.Name = "tsmViewPathBar"
    Me.tsmViewPathBar.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewPathBar.Text = "Path bar"
    '
    'tssView1
    '
    Me.tssView1.Name = "tssView1"
    Me.tssView1.Size = New System.Drawing.Size(306, 6)
    '
    'tsmViewHorizontal
    '
    Me.tsmViewHorizontal.Image = My.Resources.Resources.LayoutHorizontal17
    Me.tsmViewHorizontal.Name = "tsmViewHorizontal"
    Me.tsmViewHorizontal.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
    Me.tsmViewHorizontal.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewHorizontal.Text = "&Horizontal"
    '
    'tsmViewVertical
    '
    Me.tsmViewVertical.Image = My.Resources.Resources.LayoutVertical17
    Me.tsmViewVertical.Name = "tsmViewVertical"
    Me.tsmViewVertical.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
    Me.tsmViewVertical.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewVertical.Text = "&Vertical"
    '
    'tsmViewFlip
    '
    Me.tsmViewFlip.Image = My.Resources.Resources.LayoutFlip17
    Me.tsmViewFlip.Name = "tsmViewFlip"
    Me.tsmViewFlip.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
    Me.tsmViewFlip.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewFlip.Text = "&Flip"
    '
    'tssView2
    '
    Me.tssView2.Name = "tssView2"
    Me.tssView2.Size = New System.Drawing.Size(306, 6)
    '
    'tsmViewGroupBy
    '
    Me.tsmViewGroupBy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmViewGroupByNone, Me.tsmViewGroupByDate, Me.tsmViewGroupByAuthor, Me.tsmViewGroupBySeries, Me.tsmViewGroupByType, Me.tsmViewGroupByPosting})
    Me.tsmViewGroupBy.Name = "tsmViewGroupBy"
    Me.tsmViewGroupBy.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewGroupBy.Text = "&Group by"
    '
    'tsmViewGroupByNone
    '
    Me.tsmViewGroupByNone.Image = My.Resources.Resources.GroupNone17
    Me.tsmViewGroupByNone.Name = "tsmViewGroupByNone"
    Me.tsmViewGroupByNone.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
    Me.tsmViewGroupByNone.Size = New System.Drawing.Size(184, 24)
    Me.tsmViewGroupByNone.Text = "&None"
    '
    'tsmViewGroupByDate
    '
    Me.tsmViewGroupByDate.Image = My.Resources.Resources.GroupDate17
    Me.tsmViewGroupByDate.Name = "tsmViewGroupByDate"
    Me.tsmViewGroupByDate.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
    Me.tsmViewGroupByDate.Size = New System.Drawing.Size(184, 24)
    Me.tsmViewGroupByDate.Text = "&Date"
    '
    'tsmViewGroupByAuthor
    '
    Me.tsmViewGroupByAuthor.Image = My.Resources.Resources.GroupAuthor17
    Me.tsmViewGroupByAuthor.Name = "tsmViewGroupByAuthor"
    Me.tsmViewGroupByAuthor.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
    Me.tsmViewGroupByAuthor.Size = New System.Drawing.Size(184, 24)
    Me.tsmViewGroupByAuthor.Text = "&Author"
    '
    'tsmViewGroupBySeries
    '
    Me.tsmViewGroupBySeries.Image = My.Resources.Resources.Folder17
    Me.tsmViewGroupBySeries.Name = "tsmViewGroupBySeries"
    Me.tsmViewGroupBySeries.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
    Me.tsmViewGroupBySeries.Size = New System.Drawing.Size(184, 24)
    Me.tsmViewGroupBySeries.Text = "&Series"
    '
    'tsmViewGroupByType
    '
    Me.tsmViewGroupByType.Image = My.Resources.Resources.GroupType17
    Me.tsmViewGroupByType.Name = "tsmViewGroupByType"
    Me.tsmViewGroupByType.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
    Me.tsmViewGroupByType.Size = New System.Drawing.Size(184, 24)
    Me.tsmViewGroupByType.Text = "&Type"
    '
    'tsmViewGroupByPosting
    '
    Me.tsmViewGroupByPosting.Image = My.Resources.Resources.GroupPosting17
    Me.tsmViewGroupByPosting.Name = "tsmViewGroupByPosting"
    Me.tsmViewGroupByPosting.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
    Me.tsmViewGroupByPosting.Size = New System.Drawing.Size(184, 24)
    Me.tsmViewGroupByPosting.Text = "&Post"
    '
    'tsmViewOrderBy
    '
    Me.tsmViewOrderBy.Name = "tsmViewOrderBy"
    Me.tsmViewOrderBy.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewOrderBy.Text = "&Order by"
    '
    'tssView3
    '
    Me.tssView3.Name = "tssView3"
    Me.tssView3.Size = New System.Drawing.Size(306, 6)
    '
    'tsmViewAll
    '
    Me.tsmViewAll.Image = My.Resources.Resources.All17
    Me.tsmViewAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmViewAll.Name = "tsmViewAll"
    Me.tsmViewAll.ShortcutKeys = System.Windows.Forms.Keys.F10
    Me.tsmViewAll.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewAll.Text = "&All"
    '
    'tsmViewThumbnails
    '
    Me.tsmViewThumbnails.Name = "tsmViewThumbnails"
    Me.tsmViewThumbnails.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
    Me.tsmViewThumbnails.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewThumbnails.Text = "Thumb&nails"
    '
    'tsmViewHidden
    '
    Me.tsmViewHidden.Name = "tsmViewHidden"
    Me.tsmViewHidden.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
    Me.tsmViewHidden.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewHidden.Text = "&Hidden"
    '
    'tssView4
    '
    Me.tssView4.Name = "tssView4"
    Me.tssView4.Size = New System.Drawing.Size(306, 6)
    '
    'tsmViewRefresh
    '
    Me.tsmViewRefresh.Image = My.Resources.Resources.Refresh17
    Me.tsmViewRefresh.Name = "tsmViewRefresh"
    Me.tsmViewRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
    Me.tsmViewRefresh.Size = New System.Drawing.Size(309, 24)
    Me.tsmViewRefresh.Text = "&Refresh"
    '
    'tsmBrowser
    '
    Me.tsmBrowser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmBrowser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmBrowserPlay, Me.tsmBrowserRewind, Me.tsmBrowserForward, Me.tssBrowser1, Me.tsmBrowserSlowMotion, Me.tsmBrowserOriginalSpeed, Me.tsmBrowserFastMotion, Me.tssBrowser2, Me.tsmBrowserFit, Me.tsmBrowserWidth, Me.tsmBrowserSmaller, Me.tsmBrowserLarger, Me.tsmBrowser50, Me.tsmBrowser100, Me.tsmBrowser200, Me.tsmBrowserFullscreen, Me.tssBrowser3, Me.tsmBrowserAutomaticRatio, Me.tsmBrowser43, Me.tsmBrowser169, Me.tssBrowser4, Me.tsmBrowserPreview})
    Me.tsmBrowser.Image = CType(resources.GetObject("tsmBrowser.Image"), System.Drawing.Image)
    Me.tsmBrowser.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmBrowser.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmBrowser.Name = "tsmBrowser"
    Me.tsmBrowser.Size = New System.Drawing.Size(74, 24)
    Me.tsmBrowser.Text = "&Browser"
    '
    'tsmBrowserPlay
    '
    Me.tsmBrowserPlay.Image = My.Resources.Resources.BrowserPlay17
    Me.tsmBrowserPlay.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmBrowserPlay.Name = "tsmBrowserPlay"
    Me.tsmBrowserPlay.ShortcutKeyDisplayString = "NumPad5"
    Me.tsmBrowserPlay.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserPlay.Text = "&Play"
    '
    'tsmBrowserRewind
    '
    Me.tsmBrowserRewind.Image = My.Resources.Resources.BrowserRewind17
    Me.tsmBrowserRewind.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmBrowserRewind.Name = "tsmBrowserRewind"
    Me.tsmBrowserRewind.ShortcutKeyDisplayString = "NumPad4"
    Me.tsmBrowserRewind.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserRewind.Text = "&Rewind"
    '
    'tsmBrowserForward
    '
    Me.tsmBrowserForward.Image = My.Resources.Resources.BrowserForward17
    Me.tsmBrowserForward.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmBrowserForward.Name = "tsmBrowserForward"
    Me.tsmBrowserForward.ShortcutKeyDisplayString = "NumPad6"
    Me.tsmBrowserForward.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserForward.Text = "&Forward"
    '
    'tssBrowser1
    '
    Me.tssBrowser1.Name = "tssBrowser1"
    Me.tssBrowser1.Size = New System.Drawing.Size(337, 6)
    '
    'tsmBrowserSlowMotion
    '
    Me.tsmBrowserSlowMotion.Name = "tsmBrowserSlowMotion"
    Me.tsmBrowserSlowMotion.ShortcutKeyDisplayString = "NumPad7"
    Me.tsmBrowserSlowMotion.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserSlowMotion.Text = "&Slow motion"
    '
    'tsmBrowserOriginalSpeed
    '
    Me.tsmBrowserOriginalSpeed.Name = "tsmBrowserOriginalSpeed"
    Me.tsmBrowserOriginalSpeed.ShortcutKeyDisplayString = "NumPad8"
    Me.tsmBrowserOriginalSpeed.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserOriginalSpeed.Text = "&Original speed"
    '
    'tsmBrowserFastMotion
    '
    Me.tsmBrowserFastMotion.Name = "tsmBrowserFastMotion"
    Me.tsmBrowserFastMotion.ShortcutKeyDisplayString = "NumPad9"
    Me.tsmBrowserFastMotion.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserFastMotion.Text = "F&ast motion"
    '
    'tssBrowser2
    '
    Me.tssBrowser2.Name = "tssBrowser2"
    Me.tssBrowser2.Size = New System.Drawing.Size(337, 6)
    '
    'tsmBrowserFit
    '
    Me.tsmBrowserFit.Name = "tsmBrowserFit"
    Me.tsmBrowserFit.ShortcutKeys = System.Windows.Forms.Keys.F12
    Me.tsmBrowserFit.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserFit.Text = "&Fit"
    '
    'tsmBrowserWidth
    '
    Me.tsmBrowserWidth.Name = "tsmBrowserWidth"
    Me.tsmBrowserWidth.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
    Me.tsmBrowserWidth.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserWidth.Text = "&Width"
    '
    'tsmBrowserSmaller
    '
    Me.tsmBrowserSmaller.Name = "tsmBrowserSmaller"
    Me.tsmBrowserSmaller.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.OemMinus), System.Windows.Forms.Keys)
    Me.tsmBrowserSmaller.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserSmaller.Text = "&Smaller"
    '
    'tsmBrowserLarger
    '
    Me.tsmBrowserLarger.Name = "tsmBrowserLarger"
    Me.tsmBrowserLarger.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Oemplus), System.Windows.Forms.Keys)
    Me.tsmBrowserLarger.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserLarger.Text = "&Larger"
    '
    'tsmBrowser50
    '
    Me.tsmBrowser50.Name = "tsmBrowser50"
    Me.tsmBrowser50.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
    Me.tsmBrowser50.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowser50.Text = "&50%"
    '
    'tsmBrowser100
    '
    Me.tsmBrowser100.Name = "tsmBrowser100"
    Me.tsmBrowser100.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
    Me.tsmBrowser100.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowser100.Text = "&100%"
    '
    'tsmBrowser200
    '
    Me.tsmBrowser200.Name = "tsmBrowser200"
    Me.tsmBrowser200.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
    Me.tsmBrowser200.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowser200.Text = "&200%"
    '
    'tsmBrowserFullscreen
    '
    Me.tsmBrowserFullscreen.Name = "tsmBrowserFullscreen"
    Me.tsmBrowserFullscreen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
    Me.tsmBrowserFullscreen.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserFullscreen.Text = "F&ull screen"
    '
    'tssBrowser3
    '
    Me.tssBrowser3.Name = "tssBrowser3"
    Me.tssBrowser3.Size = New System.Drawing.Size(337, 6)
    '
    'tsmBrowserAutomaticRatio
    '
    Me.tsmBrowserAutomaticRatio.Name = "tsmBrowserAutomaticRatio"
    Me.tsmBrowserAutomaticRatio.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.D0), System.Windows.Forms.Keys)
    Me.tsmBrowserAutomaticRatio.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserAutomaticRatio.Text = "&Automatic ratio"
    '
    'tsmBrowser43
    '
    Me.tsmBrowser43.Name = "tsmBrowser43"
    Me.tsmBrowser43.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
    Me.tsmBrowser43.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowser43.Text = "4:3"
    '
    'tsmBrowser169
    '
    Me.tsmBrowser169.Name = "tsmBrowser169"
    Me.tsmBrowser169.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.D9), System.Windows.Forms.Keys)
    Me.tsmBrowser169.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowser169.Text = "16:9"
    '
    'tssBrowser4
    '
    Me.tssBrowser4.Name = "tssBrowser4"
    Me.tssBrowser4.Size = New System.Drawing.Size(337, 6)
    '
    'tsmBrowserPreview
    '
    Me.tsmBrowserPreview.Name = "tsmBrowserPreview"
    Me.tsmBrowserPreview.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
    Me.tsmBrowserPreview.Size = New System.Drawing.Size(340, 24)
    Me.tsmBrowserPreview.Text = "Pre&view"
    '
    'tsmWindow
    '
    Me.tsmWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmWindowServer, Me.tsmWindowAccount, Me.tsmWindowNewsgroup, Me.tsmWindowSearch, Me.tsmWindowNzb, Me.tsmWindowQueue, Me.tsmWindowLibrary, Me.tsmWindowManager})
    Me.tsmWindow.Name = "tsmWindow"
    Me.tsmWindow.Size = New System.Drawing.Size(76, 24)
    Me.tsmWindow.Text = "&Window"
    '
    'tsmWindowServer
    '
    Me.tsmWindowServer.Image = My.Resources.Resources.Server17
    Me.tsmWindowServer.Name = "tsmWindowServer"
    Me.tsmWindowServer.ShortcutKeys = System.Windows.Forms.Keys.F1
    Me.tsmWindowServer.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowServer.Text = "&Server"
    '
    'tsmWindowAccount
    '
    Me.tsmWindowAccount.Image = My.Resources.Resources.Account17
    Me.tsmWindowAccount.Name = "tsmWindowAccount"
    Me.tsmWindowAccount.ShortcutKeys = System.Windows.Forms.Keys.F3
    Me.tsmWindowAccount.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowAccount.Text = "&Account"
    '
    'tsmWindowNewsgroup
    '
    Me.tsmWindowNewsgroup.Image = My.Resources.Resources.Newsgroup17
    Me.tsmWindowNewsgroup.Name = "tsmWindowNewsgroup"
    Me.tsmWindowNewsgroup.ShortcutKeys = System.Windows.Forms.Keys.F4
    Me.tsmWindowNewsgroup.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowNewsgroup.Text = "&Newsgroup"
    '
    'tsmWindowSearch
    '
    Me.tsmWindowSearch.Image = My.Resources.Resources.Search17
    Me.tsmWindowSearch.Name = "tsmWindowSearch"
    Me.tsmWindowSearch.ShortcutKeys = System.Windows.Forms.Keys.F6
    Me.tsmWindowSearch.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowSearch.Text = "S&earch"
    '
    'tsmWindowNzb
    '
    Me.tsmWindowNzb.Image = My.Resources.Resources.Nzb17
    Me.tsmWindowNzb.Name = "tsmWindowNzb"
    Me.tsmWindowNzb.ShortcutKeys = System.Windows.Forms.Keys.F7
    Me.tsmWindowNzb.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowNzb.Text = "NZB"
    '
    'tsmWindowQueue
    '
    Me.tsmWindowQueue.Image = My.Resources.Resources.Queue17
    Me.tsmWindowQueue.Name = "tsmWindowQueue"
    Me.tsmWindowQueue.ShortcutKeys = System.Windows.Forms.Keys.F8
    Me.tsmWindowQueue.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowQueue.Text = "&Queue"
    '
    'tsmWindowLibrary
    '
    Me.tsmWindowLibrary.Image = My.Resources.Resources.Library17
    Me.tsmWindowLibrary.Name = "tsmWindowLibrary"
    Me.tsmWindowLibrary.ShortcutKeys = System.Windows.Forms.Keys.F9
    Me.tsmWindowLibrary.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowLibrary.Text = "&Library"
    '
    'tsmWindowManager
    '
    Me.tsmWindowManager.Image = My.Resources.Resources.Manager17
    Me.tsmWindowManager.Name = "tsmWindowManager"
    Me.tsmWindowManager.ShortcutKeys = System.Windows.Forms.Keys.F11
    Me.tsmWindowManager.Size = New System.Drawing.Size(178, 24)
    Me.tsmWindowManager.Text = "&Manager"
    '
    'tsmGoto
    '
    Me.tsmGoto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmGoto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmGotoClose, Me.tsmGotoEnter, Me.tssGoto1, Me.tsmGotoFirst, Me.tsmGotoPrevious, Me.tsmGotoNext, Me.tsmGotoLast, Me.tssGoto2, Me.tsmGotoDownloads, Me.tsmGotoMyFiles, Me.tsmGotoDrives, Me.tsmGotoLocation})
    Me.tsmGoto.Image = CType(resources.GetObject("tsmGoto.Image"), System.Drawing.Image)
    Me.tsmGoto.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmGoto.Name = "tsmGoto"
    Me.tsmGoto.Size = New System.Drawing.Size(58, 24)
    Me.tsmGoto.Text = "&Go to"
    '
    'tsmGotoClose
    '
    Me.tsmGotoClose.Image = My.Resources.Resources.Close17
    Me.tsmGotoClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmGotoClose.Name = "tsmGotoClose"
    Me.tsmGotoClose.ShortcutKeyDisplayString = "Back"
    Me.tsmGotoClose.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoClose.Text = "&Close"
    '
    'tsmGotoEnter
    '
    Me.tsmGotoEnter.Image = My.Resources.Resources.Enter17
    Me.tsmGotoEnter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmGotoEnter.Name = "tsmGotoEnter"
    Me.tsmGotoEnter.ShortcutKeyDisplayString = "Return"
    Me.tsmGotoEnter.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoEnter.Text = "&Enter"
    '
    'tssGoto1
    '
    Me.tssGoto1.Name = "tssGoto1"
    Me.tssGoto1.Size = New System.Drawing.Size(205, 6)
    '
    'tsmGotoFirst
    '
    Me.tsmGotoFirst.Name = "tsmGotoFirst"
    Me.tsmGotoFirst.ShortcutKeyDisplayString = "Pos1"
    Me.tsmGotoFirst.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoFirst.Text = "&First"
    '
    'tsmGotoPrevious
    '
    Me.tsmGotoPrevious.Image = My.Resources.Resources.Previous17
    Me.tsmGotoPrevious.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmGotoPrevious.Name = "tsmGotoPrevious"
    Me.tsmGotoPrevious.ShortcutKeyDisplayString = "Up"
    Me.tsmGotoPrevious.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoPrevious.Text = "&Previous"
    '
    'tsmGotoNext
    '
    Me.tsmGotoNext.Image = My.Resources.Resources.Next17
    Me.tsmGotoNext.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmGotoNext.Name = "tsmGotoNext"
    Me.tsmGotoNext.ShortcutKeyDisplayString = "Down"
    Me.tsmGotoNext.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoNext.Text = "&Next"
    '
    'tsmGotoLast
    '
    Me.tsmGotoLast.Name = "tsmGotoLast"
    Me.tsmGotoLast.ShortcutKeyDisplayString = "End"
    Me.tsmGotoLast.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoLast.Text = "&Last"
    '
    'tssGoto2
    '
    Me.tssGoto2.Name = "tssGoto2"
    Me.tssGoto2.Size = New System.Drawing.Size(205, 6)
    '
    'tsmGotoDownloads
    '
    Me.tsmGotoDownloads.Name = "tsmGotoDownloads"
    Me.tsmGotoDownloads.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
    Me.tsmGotoDownloads.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoDownloads.Text = "&Downloads"
    '
    'tsmGotoMyFiles
    '
    Me.tsmGotoMyFiles.Name = "tsmGotoMyFiles"
    Me.tsmGotoMyFiles.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
    Me.tsmGotoMyFiles.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoMyFiles.Text = "&My files"
    '
    'tsmGotoDrives
    '
    Me.tsmGotoDrives.Name = "tsmGotoDrives"
    Me.tsmGotoDrives.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
    Me.tsmGotoDrives.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoDrives.Text = "D&rives"
    '
    'tsmGotoLocation
    '
    Me.tsmGotoLocation.Name = "tsmGotoLocation"
    Me.tsmGotoLocation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
    Me.tsmGotoLocation.Size = New System.Drawing.Size(208, 24)
    Me.tsmGotoLocation.Text = "L&ocation"
    '
    'tsmNews
    '
    Me.tsmNews.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmNews.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewsThreads, Me.tssNews1, Me.tsmNewsSubscribeNewsgroups, Me.tsmNewsCountNewArticles, Me.tsmNewsGetNewHeaders, Me.tsmNewsRetryFailedArticles, Me.tsmNewsDownloadNzb, Me.tssNews2, Me.tsmNewsMessage, Me.tssNews3, Me.tsmNewsPost, Me.tsmNewsReplyNewsgroup, Me.tsmNewsEmailAuthor, Me.tsmNewsBlockAuthor})
    Me.tsmNews.Image = CType(resources.GetObject("tsmNews.Image"), System.Drawing.Image)
    Me.tsmNews.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmNews.Name = "tsmNews"
    Me.tsmNews.Size = New System.Drawing.Size(57, 24)
    Me.tsmNews.Text = "&News"
    '
    'tsmNewsThreads
    '
    Me.tsmNewsThreads.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewsThreadsPause, Me.tssNewsThreads1, Me.tsmNewsThreads1, Me.tsmNewsThreads2, Me.tsmNewsThreads3, Me.tsmNewsThreads4, Me.tsmNewsThreads5, Me.tsmNewsThreads6, Me.tsmNewsThreads7, Me.tsmNewsThreads8})
    Me.tsmNewsThreads.Name = "tsmNewsThreads"
    Me.tsmNewsThreads.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsThreads.Text = "&Threads"
    '
    'tsmNewsThreadsPause
    '
    Me.tsmNewsThreadsPause.Image = My.Resources.Resources.Pause17
    Me.tsmNewsThreadsPause.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsmNewsThreadsPause.Name = "tsmNewsThreadsPause"
    Me.tsmNewsThreadsPause.ShortcutKeyDisplayString = "Pause"
    Me.tsmNewsThreadsPause.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreadsPause.Text = "&Pause"
    '
    'tssNewsThreads1
    '
    Me.tssNewsThreads1.Name = "tssNewsThreads1"
    Me.tssNewsThreads1.Size = New System.Drawing.Size(195, 6)
    '
    'tsmNewsThreads1
    '
    Me.tsmNewsThreads1.Name = "tsmNewsThreads1"
    Me.tsmNewsThreads1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad1), System.Windows.Forms.Keys)
    Me.tsmNewsThreads1.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads1.Text = "&1"
    '
    'tsmNewsThreads2
    '
    Me.tsmNewsThreads2.Name = "tsmNewsThreads2"
    Me.tsmNewsThreads2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad2), System.Windows.Forms.Keys)
    Me.tsmNewsThreads2.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads2.Text = "&2"
    '
    'tsmNewsThreads3
    '
    Me.tsmNewsThreads3.Name = "tsmNewsThreads3"
    Me.tsmNewsThreads3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad3), System.Windows.Forms.Keys)
    Me.tsmNewsThreads3.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads3.Text = "&3"
    '
    'tsmNewsThreads4
    '
    Me.tsmNewsThreads4.Name = "tsmNewsThreads4"
    Me.tsmNewsThreads4.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad4), System.Windows.Forms.Keys)
    Me.tsmNewsThreads4.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads4.Text = "&4"
    '
    'tsmNewsThreads5
    '
    Me.tsmNewsThreads5.Name = "tsmNewsThreads5"
    Me.tsmNewsThreads5.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad5), System.Windows.Forms.Keys)
    Me.tsmNewsThreads5.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads5.Text = "&5"
    '
    'tsmNewsThreads6
    '
    Me.tsmNewsThreads6.Name = "tsmNewsThreads6"
    Me.tsmNewsThreads6.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad6), System.Windows.Forms.Keys)
    Me.tsmNewsThreads6.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads6.Text = "&6"
    '
    'tsmNewsThreads7
    '
    Me.tsmNewsThreads7.Name = "tsmNewsThreads7"
    Me.tsmNewsThreads7.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad7), System.Windows.Forms.Keys)
    Me.tsmNewsThreads7.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads7.Text = "&7"
    '
    'tsmNewsThreads8
    '
    Me.tsmNewsThreads8.Name = "tsmNewsThreads8"
    Me.tsmNewsThreads8.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.NumPad8), System.Windows.Forms.Keys)
    Me.tsmNewsThreads8.Size = New System.Drawing.Size(198, 24)
    Me.tsmNewsThreads8.Text = "&8"
    '
    'tssNews1
    '
    Me.tssNews1.Name = "tssNews1"
    Me.tssNews1.Size = New System.Drawing.Size(391, 6)
    '
    'tsmNewsSubscribeNewsgroups
    '
    Me.tsmNewsSubscribeNewsgroups.Image = My.Resources.Resources.Newsgroup17
    Me.tsmNewsSubscribeNewsgroups.Name = "tsmNewsSubscribeNewsgroups"
    Me.tsmNewsSubscribeNewsgroups.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
    Me.tsmNewsSubscribeNewsgroups.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsSubscribeNewsgroups.Text = "&Subscribe newsgroups..."
    '
    'tsmNewsCountNewArticles
    '
    Me.tsmNewsCountNewArticles.Name = "tsmNewsCountNewArticles"
    Me.tsmNewsCountNewArticles.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
    Me.tsmNewsCountNewArticles.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsCountNewArticles.Text = "&Count new articles"
    '
    'tsmNewsGetNewHeaders
    '
    Me.tsmNewsGetNewHeaders.Name = "tsmNewsGetNewHeaders"
    Me.tsmNewsGetNewHeaders.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
    Me.tsmNewsGetNewHeaders.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsGetNewHeaders.Text = "&Get new headers"
    '
    'tsmNewsRetryFailedArticles
    '
    Me.tsmNewsRetryFailedArticles.Name = "tsmNewsRetryFailedArticles"
    Me.tsmNewsRetryFailedArticles.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
    Me.tsmNewsRetryFailedArticles.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsRetryFailedArticles.Text = "&Retry failed articles..."
    '
    'tsmNewsDownloadNzb
    '
    Me.tsmNewsDownloadNzb.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewsDownloadNzbDummy})
    Me.tsmNewsDownloadNzb.Name = "tsmNewsDownloadNzb"
    Me.tsmNewsDownloadNzb.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsDownloadNzb.Text = "&Download NZB with"
    '
    'tsmNewsDownloadNzbDummy
    '
    Me.tsmNewsDownloadNzbDummy.Name = "tsmNewsDownloadNzbDummy"
    Me.tsmNewsDownloadNzbDummy.Size = New System.Drawing.Size(69, 22)
    '
    'tssNews2
    '
    Me.tssNews2.Name = "tssNews2"
    Me.tssNews2.Size = New System.Drawing.Size(391, 6)
    '
    'tsmNewsMessage
    '
    Me.tsmNewsMessage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewsMessageHeader, Me.tssNewsMessage1})
    Me.tsmNewsMessage.Name = "tsmNewsMessage"
    Me.tsmNewsMessage.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsMessage.Text = "&Message"
    '
    'tsmNewsMessageHeader
    '
    Me.tsmNewsMessageHeader.Name = "tsmNewsMessageHeader"
    Me.tsmNewsMessageHeader.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
    Me.tsmNewsMessageHeader.Size = New System.Drawing.Size(286, 24)
    Me.tsmNewsMessageHeader.Text = "&Header"
    '
    'tssNewsMessage1
    '
    Me.tssNewsMessage1.Name = "tssNewsMessage1"
    Me.tssNewsMessage1.Size = New System.Drawing.Size(283, 6)
    '
    'tssNews3
    '
    Me.tssNews3.Name = "tssNews3"
    Me.tssNews3.Size = New System.Drawing.Size(391, 6)
    '
    'tsmNewsPost
    '
    Me.tsmNewsPost.Name = "tsmNewsPost"
    Me.tsmNewsPost.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
    Me.tsmNewsPost.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsPost.Text = "&Post..."
    '
    'tsmNewsReplyNewsgroup
    '
    Me.tsmNewsReplyNewsgroup.Name = "tsmNewsReplyNewsgroup"
    Me.tsmNewsReplyNewsgroup.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
    Me.tsmNewsReplyNewsgroup.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsReplyNewsgroup.Text = "Repl&y newsgroup..."
    '
    'tsmNewsEmailAuthor
    '
    Me.tsmNewsEmailAuthor.Name = "tsmNewsEmailAuthor"
    Me.tsmNewsEmailAuthor.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
    Me.tsmNewsEmailAuthor.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsEmailAuthor.Text = "&Email author"
    '
    'tsmNewsBlockAuthor
    '
    Me.tsmNewsBlockAuthor.Name = "tsmNewsBlockAuthor"
    Me.tsmNewsBlockAuthor.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
    Me.tsmNewsBlockAuthor.Size = New System.Drawing.Size(394, 24)
    Me.tsmNewsBlockAuthor.Text = "&Block author..."
    '
    'tsmTools
    '
    Me.tsmTools.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmToolsWizard, Me.tsmToolsRules, Me.tsmToolsCompleteness, Me.tsmToolsTest, Me.tssTools1, Me.tsmToolsReset, Me.tsmToolsLookup, Me.tssTools2, Me.tsmToolsStatistic, Me.tsmToolsOptions})
    Me.tsmTools.Image = CType(resources.GetObject("tsmTools.Image"), System.Drawing.Image)
    Me.tsmTools.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmTools.Name = "tsmTools"
    Me.tsmTools.Size = New System.Drawing.Size(57, 24)
    Me.tsmTools.Text = "&Tools"
    '
    'tsmToolsWizard
    '
    Me.tsmToolsWizard.Name = "tsmToolsWizard"
    Me.tsmToolsWizard.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
    Me.tsmToolsWizard.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsWizard.Text = "&Wizard..."
    '
    'tsmToolsRules
    '
    Me.tsmToolsRules.Image = My.Resources.Resources.Action17
    Me.tsmToolsRules.Name = "tsmToolsRules"
    Me.tsmToolsRules.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
    Me.tsmToolsRules.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsRules.Text = "&Rules..."
    '
    'tsmToolsCompleteness
    '
    Me.tsmToolsCompleteness.Name = "tsmToolsCompleteness"
    Me.tsmToolsCompleteness.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
    Me.tsmToolsCompleteness.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsCompleteness.Text = "&Completeness..."
    '
    'tsmToolsTest
    '
    Me.tsmToolsTest.Name = "tsmToolsTest"
    Me.tsmToolsTest.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
    Me.tsmToolsTest.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsTest.Text = "&Test..."
    '
    'tssTools1
    '
    Me.tssTools1.Name = "tssTools1"
    Me.tssTools1.Size = New System.Drawing.Size(296, 6)
    '
    'tsmToolsReset
    '
    Me.tsmToolsReset.Name = "tsmToolsReset"
    Me.tsmToolsReset.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
    Me.tsmToolsReset.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsReset.Text = "R&eset..."
    '
    'tsmToolsLookup
    '
    Me.tsmToolsLookup.Name = "tsmToolsLookup"
    Me.tsmToolsLookup.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
    Me.tsmToolsLookup.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsLookup.Text = "&Lookup"
    '
    'tssTools2
    '
    Me.tssTools2.Name = "tssTools2"
    Me.tssTools2.Size = New System.Drawing.Size(296, 6)
    '
    'tsmToolsStatistic
    '
    Me.tsmToolsStatistic.Image = My.Resources.Resources.Statistic17
    Me.tsmToolsStatistic.Name = "tsmToolsStatistic"
    Me.tsmToolsStatistic.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
    Me.tsmToolsStatistic.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsStatistic.Text = "&Statistic..."
    '
    'tsmToolsOptions
    '
    Me.tsmToolsOptions.Image = My.Resources.Resources.Options17
    Me.tsmToolsOptions.Name = "tsmToolsOptions"
    Me.tsmToolsOptions.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
    Me.tsmToolsOptions.Size = New System.Drawing.Size(299, 24)
    Me.tsmToolsOptions.Text = "&Options..."
    '
    'tsmHelp
    '
    Me.tsmHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmHelpHelp, Me.tsmHelpFAQ, Me.tsmHelpAbout, Me.tssHelp1, Me.tsmHelpUpdate, Me.tsmHelpHomepage, Me.tsmHelpPurchase, Me.tssHelp2, Me.tsmHelpEmail})
    Me.tsmHelp.Image = CType(resources.GetObject("tsmHelp.Image"), System.Drawing.Image)
    Me.tsmHelp.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsmHelp.Name = "tsmHelp"
    Me.tsmHelp.Size = New System.Drawing.Size(53, 24)
    Me.tsmHelp.Text = "&Help"
    '
    'tsmHelpHelp
    '
    Me.tsmHelpHelp.Image = My.Resources.Resources.Help17
    Me.tsmHelpHelp.Name = "tsmHelpHelp"
    Me.tsmHelpHelp.Size = New System.Drawing.Size(170, 24)
    Me.tsmHelpHelp.Text = "&Help"
    '
    'tsmHelpFAQ
    '
    Me.tsmHelpFAQ.Name = "tsmHelpFAQ"
    Me.tsmHelpFAQ.Size = New System.Drawing.Size(170, 24)
    Me.tsmHelpFAQ.Text = "FA&Q"
    '
    'tsmHelpAbout
    '
    Me.tsmHelpAbout.Name = "tsmHelpAbout"
    Me.tsmHelpAbout.Size = New System.Drawing.Size(170, 24)
    Me.tsmHelpAbout.Text = "&About..."
    '
    'tssHelp1
    '
    Me.tssHelp1.Name = "tssHelp1"
    Me.tssHelp1.Size = New System.Drawing.Size(167, 6)
    '
    'tsmHelpUpdate
    '
    Me.tsmHelpUpdate.Name = "tsmHelpUpdate"
    Me.tsmHelpUpdate.Size = New System.Drawing.Size(170, 24)
    Me.tsmHelpUpdate.Text = "&Update"
    '
    'tsmHelpHomepage
    '
    Me.tsmHelpHomepage.Name = "tsmHelpHomepage"
    Me.tsmHelpHomepage.Size = New System.Drawing.Size(170, 24)
    Me.tsmHelpHomepage.Text = "H&omepage"
    '
    'tsmHelpPurchase
    '
    Me.tsmHelpPurchase.Name = "tsmHelpPurchase"
    Me.tsmHelpPurchase.Size = New System.Drawing.Size(170, 24)
    Me.tsmHelpPurchase.Text = "&Purchase"
    '
    'tssHelp2
    '
    Me.tssHelp2.Name = "tssHelp2"
    Me.tssHelp2.Size = New System.Drawing.Size(167, 6)
    '
    'tsmHelpEmail
    '
    Me.tsmHelpEmail.Name = "tsmHelpEmail"
    Me.tsmHelpEmail.Size = New System.Drawing.Size(170, 24)
    Me.tsmHelpEmail.Text = "&Email support"
    '
    'tstMain
    '
    Me.tstMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.tstMain.ImageScalingSize = New System.Drawing.Size(17, 17)
    Me.tstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpen, Me.tsbSave, Me.tsbSaveAs, Me.tsbUnpack, Me.tssToolstrip1, Me.tsbAdd, Me.tsbSet, Me.tsbDelete, Me.tssToolstrip2, Me.tsbToggle, Me.tssToolstrip3, Me.tsbFind, Me.tssToolstrip4, Me.tsbLayout, Me.tssToolstrip5, Me.tsbGroupNone, Me.tsbGroupDate, Me.tsbGroupAuthor, Me.tsbGroupSeries, Me.tsbGroupType, Me.tsbGroupPosting, Me.tssToolstrip6, Me.tsbAll, Me.tssToolstrip7, Me.tsbRefresh, Me.tssToolstrip8, Me.tsbClose, Me.tsbEnter, Me.tsbPrevious, Me.tsbNext, Me.tssToolstrip9, Me.tsbPause, Me.tsbSubscribeNewsgroups, Me.tssToolstrip10, Me.tsbRules, Me.tsbStatistic, Me.tsbOptions, Me.tssToolstrip11, Me.tsbHelp})
    Me.tstMain.Location = New System.Drawing.Point(0, 28)
    Me.tstMain.Name = "tstMain"
    Me.tstMain.Padding = New System.Windows.Forms.Padding(4)
    Me.tstMain.Size = New System.Drawing.Size(805, 32)
    Me.tstMain.TabIndex = 2
    '
    'tsbOpen
    '
    Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbOpen.Image = My.Resources.Resources.Open17
    Me.tsbOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbOpen.Name = "tsbOpen"
    Me.tsbOpen.Size = New System.Drawing.Size(23, 21)
    Me.tsbOpen.ToolTipText = "Open..."
    '
    'tsbSave
    '
    Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbSave.Image = My.Resources.Resources.Save17
    Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbSave.Name = "tsbSave"
    Me.tsbSave.Size = New System.Drawing.Size(23, 21)
    Me.tsbSave.ToolTipText = "Save"
    '
    'tsbSaveAs
    '
    Me.tsbSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbSaveAs.Image = My.Resources.Resources.SaveAs17
    Me.tsbSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbSaveAs.Name = "tsbSaveAs"
    Me.tsbSaveAs.Size = New System.Drawing.Size(23, 21)
    Me.tsbSaveAs.ToolTipText = "Save as..."
    '
    'tsbUnpack
    '
    Me.tsbUnpack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbUnpack.Image = My.Resources.Resources.Archive17
    Me.tsbUnpack.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbUnpack.Name = "tsbUnpack"
    Me.tsbUnpack.Size = New System.Drawing.Size(23, 21)
    Me.tsbUnpack.Text = "Unpack"
    '
    'tssToolstrip1
    '
    Me.tssToolstrip1.Name = "tssToolstrip1"
    Me.tssToolstrip1.Size = New System.Drawing.Size(6, 24)
    '
    'tsbAdd
    '
    Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbAdd.Image = My.Resources.Resources.Add17
    Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbAdd.Name = "tsbAdd"
    Me.tsbAdd.Size = New System.Drawing.Size(23, 21)
    Me.tsbAdd.ToolTipText = "Add..."
    '
    'tsbSet
    '
    Me.tsbSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbSet.Image = My.Resources.Resources.Set17
    Me.tsbSet.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbSet.Name = "tsbSet"
    Me.tsbSet.Size = New System.Drawing.Size(23, 21)
    Me.tsbSet.ToolTipText = "Set..."
    '
    'tsbDelete
    '
    Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbDelete.Image = My.Resources.Resources.Delete17
    Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbDelete.Name = "tsbDelete"
    Me.tsbDelete.Size = New System.Drawing.Size(23, 21)
    Me.tsbDelete.ToolTipText = "Delete..."
    '
    'tssToolstrip2
    '
    Me.tssToolstrip2.Name = "tssToolstrip2"
    Me.tssToolstrip2.Size = New System.Drawing.Size(6, 24)
    '
    'tsbToggle
    '
    Me.tsbToggle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbToggle.Image = My.Resources.Resources.Toggle17
    Me.tsbToggle.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbToggle.Name = "tsbToggle"
    Me.tsbToggle.Size = New System.Drawing.Size(23, 21)
    Me.tsbToggle.ToolTipText = "Toggle"
    '
    'tssToolstrip3
    '
    Me.tssToolstrip3.Name = "tssToolstrip3"
    Me.tssToolstrip3.Size = New System.Drawing.Size(6, 24)
    '
    'tsbFind
    '
    Me.tsbFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbFind.Image = My.Resources.Resources.Find17
    Me.tsbFind.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbFind.Name = "tsbFind"
    Me.tsbFind.Size = New System.Drawing.Size(23, 21)
    Me.tsbFind.ToolTipText = "Find..."
    '
    'tssToolstrip4
    '
    Me.tssToolstrip4.Name = "tssToolstrip4"
    Me.tssToolstrip4.Size = New System.Drawing.Size(6, 24)
    '
    'tsbLayout
    '
    Me.tsbLayout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbLayout.Image = My.Resources.Resources.Layout17
    Me.tsbLayout.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbLayout.Name = "tsbLayout"
    Me.tsbLayout.Size = New System.Drawing.Size(23, 21)
    Me.tsbLayout.ToolTipText = "Layout"
    '
    'tssToolstrip5
    '
    Me.tssToolstrip5.Name = "tssToolstrip5"
    Me.tssToolstrip5.Size = New System.Drawing.Size(6, 24)
    '
    'tsbGroupNone
    '
    Me.tsbGroupNone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbGroupNone.Image = My.Resources.Resources.GroupNone17
    Me.tsbGroupNone.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbGroupNone.Name = "tsbGroupNone"
    Me.tsbGroupNone.Size = New System.Drawing.Size(23, 21)
    Me.tsbGroupNone.ToolTipText = "Group none"
    '
    'tsbGroupDate
    '
    Me.tsbGroupDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbGroupDate.Image = My.Resources.Resources.GroupDate17
    Me.tsbGroupDate.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbGroupDate.Name = "tsbGroupDate"
    Me.tsbGroupDate.Size = New System.Drawing.Size(23, 21)
    Me.tsbGroupDate.ToolTipText = "Group by date"
    '
    'tsbGroupAuthor
    '
    Me.tsbGroupAuthor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbGroupAuthor.Image = My.Resources.Resources.GroupAuthor17
    Me.tsbGroupAuthor.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbGroupAuthor.Name = "tsbGroupAuthor"
    Me.tsbGroupAuthor.Size = New System.Drawing.Size(23, 21)
    Me.tsbGroupAuthor.ToolTipText = "Group by author"
    '
    'tsbGroupSeries
    '
    Me.tsbGroupSeries.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbGroupSeries.Image = My.Resources.Resources.Folder17
    Me.tsbGroupSeries.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbGroupSeries.Name = "tsbGroupSeries"
    Me.tsbGroupSeries.Size = New System.Drawing.Size(23, 21)
    Me.tsbGroupSeries.ToolTipText = "Group by series"
    '
    'tsbGroupType
    '
    Me.tsbGroupType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbGroupType.Image = My.Resources.Resources.GroupType17
    Me.tsbGroupType.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbGroupType.Name = "tsbGroupType"
    Me.tsbGroupType.Size = New System.Drawing.Size(23, 21)
    Me.tsbGroupType.ToolTipText = "Group by type"
    '
    'tsbGroupPosting
    '
    Me.tsbGroupPosting.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbGroupPosting.Image = My.Resources.Resources.GroupPosting17
    Me.tsbGroupPosting.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbGroupPosting.Name = "tsbGroupPosting"
    Me.tsbGroupPosting.Size = New System.Drawing.Size(23, 21)
    Me.tsbGroupPosting.ToolTipText = "Group by post"
    '
    'tssToolstrip6
    '
    Me.tssToolstrip6.Name = "tssToolstrip6"
    Me.tssToolstrip6.Size = New System.Drawing.Size(6, 24)
    '
    'tsbAll
    '
    Me.tsbAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbAll.Image = My.Resources.Resources.All17
    Me.tsbAll.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbAll.Name = "tsbAll"
    Me.tsbAll.Size = New System.Drawing.Size(23, 21)
    Me.tsbAll.ToolTipText = "All"
    '
    'tssToolstrip7
    '
    Me.tssToolstrip7.Name = "tssToolstrip7"
    Me.tssToolstrip7.Size = New System.Drawing.Size(6, 24)
    '
    'tsbRefresh
    '
    Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbRefresh.Image = My.Resources.Resources.Refresh17
    Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbRefresh.Name = "tsbRefresh"
    Me.tsbRefresh.Size = New System.Drawing.Size(23, 21)
    Me.tsbRefresh.ToolTipText = "Refresh"
    '
    'tssToolstrip8
    '
    Me.tssToolstrip8.Name = "tssToolstrip8"
    Me.tssToolstrip8.Size = New System.Drawing.Size(6, 24)
    '
    'tsbClose
    '
    Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbClose.Image = My.Resources.Resources.Close17
    Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbClose.Name = "tsbClose"
    Me.tsbClose.Size = New System.Drawing.Size(23, 21)
    Me.tsbClose.ToolTipText = "Close"
    '
    'tsbEnter
    '
    Me.tsbEnter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbEnter.Image = My.Resources.Resources.Enter17
    Me.tsbEnter.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbEnter.Name = "tsbEnter"
    Me.tsbEnter.Size = New System.Drawing.Size(23, 21)
    Me.tsbEnter.ToolTipText = "Enter"
    '
    'tsbPrevious
    '
    Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbPrevious.Image = My.Resources.Resources.Previous17
    Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbPrevious.Name = "tsbPrevious"
    Me.tsbPrevious.Size = New System.Drawing.Size(23, 21)
    Me.tsbPrevious.ToolTipText = "Previous"
    '
    'tsbNext
    '
    Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbNext.Image = My.Resources.Resources.Next17
    Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbNext.Name = "tsbNext"
    Me.tsbNext.Size = New System.Drawing.Size(23, 21)
    Me.tsbNext.ToolTipText = "Next"
    '
    'tssToolstrip9
    '
    Me.tssToolstrip9.Name = "tssToolstrip9"
    Me.tssToolstrip9.Size = New System.Drawing.Size(6, 24)
    '
    'tsbPause
    '
    Me.tsbPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbPause.Image = My.Resources.Resources.Pause17
    Me.tsbPause.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbPause.Name = "tsbPause"
    Me.tsbPause.Size = New System.Drawing.Size(23, 21)
    Me.tsbPause.ToolTipText = "Pause"
    '
    'tsbSubscribeNewsgroups
    '
    Me.tsbSubscribeNewsgroups.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbSubscribeNewsgroups.Image = My.Resources.Resources.Newsgroup17
    Me.tsbSubscribeNewsgroups.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbSubscribeNewsgroups.Name = "tsbSubscribeNewsgroups"
    Me.tsbSubscribeNewsgroups.Size = New System.Drawing.Size(23, 21)
    Me.tsbSubscribeNewsgroups.ToolTipText = "Subscribe newsgroups"
    '
    'tssToolstrip10
    '
    Me.tssToolstrip10.Name = "tssToolstrip10"
    Me.tssToolstrip10.Size = New System.Drawing.Size(6, 24)
    '
    'tsbRules
    '
    Me.tsbRules.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbRules.Image = My.Resources.Resources.Action17
    Me.tsbRules.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbRules.Name = "tsbRules"
    Me.tsbRules.Size = New System.Drawing.Size(23, 21)
    Me.tsbRules.ToolTipText = "Rules"
    '
    'tsbStatistic
    '
    Me.tsbStatistic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbStatistic.Image = My.Resources.Resources.Statistic17
    Me.tsbStatistic.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbStatistic.Name = "tsbStatistic"
    Me.tsbStatistic.Size = New System.Drawing.Size(23, 21)
    Me.tsbStatistic.Text = "Statistic"
    '
    'tsbOptions
    '
    Me.tsbOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbOptions.Image = My.Resources.Resources.Options17
    Me.tsbOptions.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbOptions.Name = "tsbOptions"
    Me.tsbOptions.Size = New System.Drawing.Size(23, 21)
    Me.tsbOptions.ToolTipText = "Options"
    '
    'tssToolstrip11
    '
    Me.tssToolstrip11.Name = "tssToolstrip11"
    Me.tssToolstrip11.Size = New System.Drawing.Size(6, 24)
    '
    'tsbHelp
    '
    Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbHelp.Image = My.Resources.Resources.Help17
    Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbHelp.Name = "tsbHelp"
    Me.tsbHelp.Size = New System.Drawing.Size(23, 21)
    Me.tsbHelp.ToolTipText = "Help"
    '
    'sstMain
    '
    Me.sstMain.AutoSize = False
    Me.sstMain.ImageScalingSize = New System.Drawing.Size(17, 17)
    Me.sstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslList, Me.tslIndex, Me.tslView, Me.tslFileProcessor, Me.tslBrowser, Me.tslHeaders, Me.tslPending, Me.tslSpeed, Me.tslQuit})
    Me.sstMain.Location = New System.Drawing.Point(0, 477)
    Me.sstMain.Name = "sstMain"
    Me.sstMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
    Me.sstMain.ShowItemToolTips = True
    Me.sstMain.Size = New System.Drawing.Size(805, 28)
    Me.sstMain.TabIndex = 3
    '
    'tslList
    '
    Me.tslList.AutoSize = False
    Me.tslList.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslList.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslList.Image = My.Resources.Resources.Arrow17
    Me.tslList.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslList.Name = "tslList"
    Me.tslList.Size = New System.Drawing.Size(140, 23)
    Me.tslList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslList.ToolTipText = "Number of visible and total items in list view"
    '
    'tslIndex
    '
    Me.tslIndex.AutoSize = False
    Me.tslIndex.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslIndex.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslIndex.Image = My.Resources.Resources.FocusedIndex17
    Me.tslIndex.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslIndex.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
    Me.tslIndex.Name = "tslIndex"
    Me.tslIndex.Size = New System.Drawing.Size(110, 23)
    Me.tslIndex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslIndex.ToolTipText = "Index and count of current selection in list view"
    '
    'tslView
    '
    Me.tslView.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslView.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslView.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
    Me.tslView.Name = "tslView"
    Me.tslView.Size = New System.Drawing.Size(85, 23)
    Me.tslView.Spring = True
    Me.tslView.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslView.ToolTipText = "Current list view source"
    '
    'tslFileProcessor
    '
    Me.tslFileProcessor.AutoSize = False
    Me.tslFileProcessor.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslFileProcessor.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslFileProcessor.Image = My.Resources.Resources.FileProcessor17
    Me.tslFileProcessor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslFileProcessor.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
    Me.tslFileProcessor.Name = "tslFileProcessor"
    Me.tslFileProcessor.Size = New System.Drawing.Size(64, 23)
    Me.tslFileProcessor.Text = "0"
    Me.tslFileProcessor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslFileProcessor.ToolTipText = "Remain files in background process queue"
    '
    'tslBrowser
    '
    Me.tslBrowser.AutoSize = False
    Me.tslBrowser.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslBrowser.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslBrowser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
    Me.tslBrowser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslBrowser.Name = "tslBrowser"
    Me.tslBrowser.Size = New System.Drawing.Size(90, 23)
    Me.tslBrowser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslBrowser.ToolTipText = "Download progress of data received for browser"
    '
    'tslHeaders
    '
    Me.tslHeaders.AutoSize = False
    Me.tslHeaders.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslHeaders.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslHeaders.Image = My.Resources.Resources.HeaderDownload17
    Me.tslHeaders.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslHeaders.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
    Me.tslHeaders.Name = "tslHeaders"
    Me.tslHeaders.Size = New System.Drawing.Size(104, 23)
    Me.tslHeaders.Text = "0"
    Me.tslHeaders.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslHeaders.ToolTipText = "Remain headers to download"
    '
    'tslPending
    '
    Me.tslPending.AutoSize = False
    Me.tslPending.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslPending.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslPending.Image = My.Resources.Resources.Queue17
    Me.tslPending.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslPending.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
    Me.tslPending.Name = "tslPending"
    Me.tslPending.Size = New System.Drawing.Size(72, 23)
    Me.tslPending.Text = "0"
    Me.tslPending.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslPending.ToolTipText = "Pending jobs in queue"
    '
    'tslSpeed
    '
    Me.tslSpeed.AutoSize = False
    Me.tslSpeed.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
    Me.tslSpeed.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
    Me.tslSpeed.Image = My.Resources.Resources.Speed17
    Me.tslSpeed.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslSpeed.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
    Me.tslSpeed.Name = "tslSpeed"
    Me.tslSpeed.Size = New System.Drawing.Size(72, 23)
    Me.tslSpeed.Text = "0"
    Me.tslSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tslSpeed.ToolTipText = "Current download speed in KB/s"
    '
    'tslQuit
    '
    Me.tslQuit.AutoSize = False
    Me.tslQuit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tslQuit.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
    Me.tslQuit.Name = "tslQuit"
    Me.tslQuit.Size = New System.Drawing.Size(32, 23)
    Me.tslQuit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'tstWindow
    '
    Me.tstWindow.CanOverflow = False
    Me.tstWindow.Dock = System.Windows.Forms.DockStyle.Left
    Me.tstWindow.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.tstWindow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbServer, Me.tsbAccount, Me.tsbNewsgroup, Me.tsbSearch, Me.tsbNzb, Me.tsbQueue, Me.tsbLibrary, Me.tsbManager})
    Me.tstWindow.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
    Me.tstWindow.Location = New System.Drawing.Point(0, 60)
    Me.tstWindow.Name = "tstWindow"
    Me.tstWindow.Padding = New System.Windows.Forms.Padding(5, 4, 0, 4)
    Me.tstWindow.ShowItemToolTips = False
    Me.tstWindow.Size = New System.Drawing.Size(100, 417)
    Me.tstWindow.TabIndex = 1
    '
    'tsbServer
    '
    Me.tsbServer.Image = My.Resources.Resources.Server32
    Me.tsbServer.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbServer.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbServer.Name = "tsbServer"
    Me.tsbServer.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbServer.Size = New System.Drawing.Size(89, 56)
    Me.tsbServer.Text = "Server"
    Me.tsbServer.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.tsbServer.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
    Me.tsbServer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'tsbAccount
    '
    Me.tsbAccount.Image = My.Resources.Resources.Account32
    Me.tsbAccount.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbAccount.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbAccount.Name = "tsbAccount"
    Me.tsbAccount.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbAccount.Size = New System.Drawing.Size(89, 56)
    Me.tsbAccount.Text = "Account"
    Me.tsbAccount.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'tsbNewsgroup
    '
    Me.tsbNewsgroup.Image = My.Resources.Resources.Newsgroup32
    Me.tsbNewsgroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbNewsgroup.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbNewsgroup.Name = "tsbNewsgroup"
    Me.tsbNewsgroup.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbNewsgroup.Size = New System.Drawing.Size(89, 56)
    Me.tsbNewsgroup.Text = "Newsgroup"
    Me.tsbNewsgroup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.tsbNewsgroup.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
    Me.tsbNewsgroup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'tsbSearch
    '
    Me.tsbSearch.Image = My.Resources.Resources.Search32
    Me.tsbSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbSearch.Name = "tsbSearch"
    Me.tsbSearch.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbSearch.Size = New System.Drawing.Size(89, 56)
    Me.tsbSearch.Text = "Search"
    Me.tsbSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'tsbNzb
    '
    Me.tsbNzb.Image = My.Resources.Resources.Nzb32
    Me.tsbNzb.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbNzb.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbNzb.Name = "tsbNzb"
    Me.tsbNzb.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbNzb.Size = New System.Drawing.Size(89, 56)
    Me.tsbNzb.Text = "NZB"
    Me.tsbNzb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'tsbQueue
    '
    Me.tsbQueue.Image = My.Resources.Resources.Queue32
    Me.tsbQueue.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbQueue.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbQueue.Name = "tsbQueue"
    Me.tsbQueue.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbQueue.Size = New System.Drawing.Size(89, 56)
    Me.tsbQueue.Text = "Queue"
    Me.tsbQueue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'tsbLibrary
    '
    Me.tsbLibrary.Image = My.Resources.Resources.Library32
    Me.tsbLibrary.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbLibrary.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbLibrary.Name = "tsbLibrary"
    Me.tsbLibrary.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbLibrary.Size = New System.Drawing.Size(89, 56)
    Me.tsbLibrary.Text = "Library"
    Me.tsbLibrary.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'tsbManager
    '
    Me.tsbManager.Image = My.Resources.Resources.Manager32
    Me.tsbManager.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tsbManager.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbManager.Name = "tsbManager"
    Me.tsbManager.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
    Me.tsbManager.Size = New System.Drawing.Size(89, 56)
    Me.tsbManager.Text = "Manager"
    Me.tsbManager.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'spcSpeedbar
    '
    Me.spcSpeedbar.Dock = System.Windows.Forms.DockStyle.Fill
    Me.spcSpeedbar.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
    Me.spcSpeedbar.Location = New System.Drawing.Point(100, 60)
    Me.spcSpeedbar.Name = "spcSpeedbar"
    Me.spcSpeedbar.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'spcSpeedbar.Panel1
    '
    Me.spcSpeedbar.Panel1.Controls.Add(Me.spcHelpbar)
    '
    'spcSpeedbar.Panel2
    '
    Me.spcSpeedbar.Panel2.Controls.Add(Me.SpeedBar)
    Me.spcSpeedbar.Size = New System.Drawing.Size(705, 417)
    Me.spcSpeedbar.SplitterDistance = 344
    Me.spcSpeedbar.SplitterPercent = 0.836983!
    Me.spcSpeedbar.TabIndex = 0
    Me.spcSpeedbar.TabStop = False
    '
    'spcHelpbar
    '
    Me.spcHelpbar.Dock = System.Windows.Forms.DockStyle.Fill
    Me.spcHelpbar.Location = New System.Drawing.Point(0, 0)
    Me.spcHelpbar.Name = "spcHelpbar"
    '
    'spcHelpbar.Panel1
    '
    Me.spcHelpbar.Panel1.Controls.Add(Me.spcBrowser)
    '
    'spcHelpbar.Panel2
    '
    Me.spcHelpbar.Panel2.Controls.Add(Me.Help)
    Me.spcHelpbar.Size = New System.Drawing.Size(705, 344)
    Me.spcHelpbar.SplitterDistance = 484
    Me.spcHelpbar.SplitterPercent = 0.6924177!
    Me.spcHelpbar.TabIndex = 0
    Me.spcHelpbar.TabStop = False
    '
    'spcBrowser
    '
    Me.spcBrowser.Dock = System.Windows.Forms.DockStyle.Fill
    Me.spcBrowser.Location = New System.Drawing.Point(0, 0)
    Me.spcBrowser.Name = "spcBrowser"
    Me.spcBrowser.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'spcBrowser.Panel1
    '
    Me.spcBrowser.Panel1.Controls.Add(Me.Fgr)
    Me.spcBrowser.Panel1.Controls.Add(Me.Psl)
    Me.spcBrowser.Panel1.Controls.Add(Me.Criteria)
    Me.spcBrowser.Panel1.Padding = New System.Windows.Forms.Padding(2)
    '
    'spcBrowser.Panel2
    '
    Me.spcBrowser.Panel2.Controls.Add(Me.Browser)
    Me.spcBrowser.Size = New System.Drawing.Size(484, 344)
    Me.spcBrowser.SplitterDistance = 147
    Me.spcBrowser.SplitterPercent = 0.4349113!
    Me.spcBrowser.TabIndex = 0
    Me.spcBrowser.TabStop = False
    '
    'Fgr
    '
    Me.Fgr.BorderColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Fgr.BorderStyle = Garviza.Common.Themes.BorderStyles.None
    Me.Fgr.CurrentRow = Nothing
    Me.Fgr.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Fgr.EmptyText = Nothing
    Me.Fgr.Location = New System.Drawing.Point(2, 37)
    Me.Fgr.Margin = New System.Windows.Forms.Padding(4)
    Me.Fgr.Multiselect = True
    Me.Fgr.Name = "Fgr"
    Me.Fgr.Size = New System.Drawing.Size(480, 76)
    Me.Fgr.TabIndex = 3
    Me.Fgr.TopIndex = 0
    '
    'Psl
    '
    Me.Psl.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.Psl.Location = New System.Drawing.Point(2, 2)
    Me.Psl.Name = "Psl"
    Me.Psl.Padding = New System.Windows.Forms.Padding(4)
    Me.Psl.Path = ""
    Me.Psl.Size = New System.Drawing.Size(480, 35)
    Me.Psl.TabIndex = 5
    '
    'Criteria
    '
    Me.Criteria.BackColor = System.Drawing.Color.WhiteSmoke
    Me.Criteria.BorderColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Criteria.BorderStyle = Garviza.Common.Themes.BorderStyles.None
    Me.Criteria.ButtonText = "..."
    Me.Criteria.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Criteria.Image = My.Resources.Resources.Criteria24
    Me.Criteria.Location = New System.Drawing.Point(2, 113)
    Me.Criteria.Margin = New System.Windows.Forms.Padding(4)
    Me.Criteria.Name = "Criteria"
    Me.Criteria.Size = New System.Drawing.Size(480, 32)
    Me.Criteria.TabIndex = 4
    '
    'Browser
    '
    Me.Browser.AutoFit = Garviza.Altavik.Browser.AutoFits.None
    Me.Browser.BackColor = System.Drawing.SystemColors.Window
    Me.Browser.BorderColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Browser.ContextMenuStrip = Me.cmsContext
    Me.Browser.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Browser.Filename = Nothing
    Me.Browser.FontText = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Browser.Image = Nothing
    Me.Browser.Location = New System.Drawing.Point(0, 0)
    Me.Browser.Margin = New System.Windows.Forms.Padding(2)
    Me.Browser.Mute = False
    Me.Browser.Name = "Browser"
    Me.Browser.Position = 0
    Me.Browser.Ratio = Garviza.Altavik.Browser.Ratios.Automatic
    Me.Browser.Size = New System.Drawing.Size(484, 191)
    Me.Browser.Speed = 1.0!
    Me.Browser.TabIndex = 2
    Me.Browser.TextColor = System.Drawing.Color.Black
    Me.Browser.Title = ""
    Me.Browser.Zoom = 0.0!
    '
    'cmsContext
    '
    Me.cmsContext.ImageScalingSize = New System.Drawing.Size(17, 17)
    Me.cmsContext.Name = "cmsContext"
    Me.cmsContext.Size = New System.Drawing.Size(61, 4)
    '
    'Help
    '
    Me.Help.BackColor = System.Drawing.SystemColors.Control
    Me.Help.BorderColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Help.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Help.Location = New System.Drawing.Point(0, 0)
    Me.Help.Margin = New System.Windows.Forms.Padding(2)
    Me.Help.Name = "Help"
    Me.Help.Size = New System.Drawing.Size(215, 344)
    Me.Help.TabIndex = 0
    '
    'SpeedBar
    '
    Me.SpeedBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.SpeedBar.ContextMenuStrip = Me.cmsContext
    Me.SpeedBar.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SpeedBar.FillColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.SpeedBar.Location = New System.Drawing.Point(0, 0)
    Me.SpeedBar.Margin = New System.Windows.Forms.Padding(2)
    Me.SpeedBar.Name = "SpeedBar"
    Me.SpeedBar.Padding = New System.Windows.Forms.Padding(4)
    Me.SpeedBar.Size = New System.Drawing.Size(705, 67)
    Me.SpeedBar.Speed = 512
    Me.SpeedBar.TabIndex = 0
    Me.ToolTip.SetToolTip(Me.SpeedBar, "Speed bar")
    Me.SpeedBar.ValueColor = System.Drawing.SystemColors.Highlight
    '
    'Tmr
    '
    Me.Tmr.Interval = 1000
    '
    'Nfi
    '
    Me.Nfi.Icon = CType(resources.GetObject("Nfi.Icon"), System.Drawing.Icon)
    '
    'MainForm
    '
    Me.ClientSize = New System.Drawing.Size(805, 505)
    Me.ControlBox = True
    Me.Controls.Add(Me.spcSpeedbar)
    Me.Controls.Add(Me.tstWindow)
    Me.Controls.Add(Me.sstMain)
    Me.Controls.Add(Me.tstMain)
    Me.Controls.Add(Me.mstMain)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximizeBox = True
    Me.MinimumSize = New System.Drawing.Size(100, 50)
    Me.Name = "MainForm"
    Me.ShowInTaskbar = True
    Me.Text = "Altavik"
    Me.mstMain.ResumeLayout(False)
    Me.mstMain.PerformLayout()
    Me.tstMain.ResumeLayout(False)
    Me.tstMain.PerformLayout()
    Me.sstMain.ResumeLayout(False)
    Me.sstMain.PerformLayout()
    Me.tstWindow.ResumeLayout(False)
    Me.tstWindow.PerformLayout()
    CType(Me.spcSpeedbar, System.Windows.Forms.SplitContainer).Panel1.ResumeLayout(False)
    CType(Me.spcSpeedbar, System.Windows.Forms.SplitContainer).Panel2.ResumeLayout(False)
    Me.spcSpeedbar.ResumeLayout(False)
    CType(Me.spcHelpbar, System.Windows.Forms.SplitContainer).Panel1.ResumeLayout(False)
    CType(Me.spcHelpbar, System.Windows.Forms.SplitContainer).Panel2.ResumeLayout(False)
    Me.spcHelpbar.ResumeLayout(False)
    CType(Me.spcBrowser, System.Windows.Forms.SplitContainer).Panel1.ResumeLayout(False)
    CType(Me.spcBrowser, System.Windows.Forms.SplitContainer).Panel1.PerformLayout()
    CType(Me.spcBrowser, System.Windows.Forms.SplitContainer).Panel2.ResumeLayout(False)
    Me.spcBrowser.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents mstMain As System.Windows.Forms.MenuStrip
  Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileOpen As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileOpenWith As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileSave As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileSaveAs As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssFile1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmFileCopy As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileMove As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileBackup As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileGroup As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileUngroup As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileJoin As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileSplit As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssFile2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmFileFolderSize As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileUnpack As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmFileDatabase As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssFile3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmFileQuit As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEdit As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditAdd As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditSet As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditDelete As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssEdit1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmEditCut As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditCopy As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditPaste As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssEdit2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmEditToggle As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssEdit3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmEditSelectAll As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditInvertSelection As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditSelectSeries As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditSelectPost As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmEditSelectByIcon As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssEdit4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmEditFind As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmView As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewToolbar As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewWindowBar As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewSpeedbar As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewPathBar As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssView1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmViewHorizontal As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewVertical As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewFlip As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssView2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmViewGroupBy As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewGroupByNone As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewGroupByDate As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewGroupByAuthor As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewGroupBySeries As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewGroupByType As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewGroupByPosting As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewOrderBy As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssView3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmViewThumbnails As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewHidden As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssView4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmBrowser As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserPlay As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserRewind As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserForward As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssBrowser1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmBrowserSlowMotion As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserOriginalSpeed As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserFastMotion As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssBrowser2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmBrowserFit As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserWidth As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserSmaller As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserLarger As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowser50 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowser100 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowser200 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowserFullscreen As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssBrowser3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmBrowserAutomaticRatio As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowser43 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmBrowser169 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssBrowser4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmBrowserPreview As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindow As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowServer As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowAccount As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowNewsgroup As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowSearch As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowNzb As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowQueue As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowLibrary As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmWindowManager As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGoto As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoClose As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoEnter As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssGoto1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmGotoFirst As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoPrevious As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoNext As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoLast As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssGoto2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmGotoDownloads As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoMyFiles As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoDrives As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmGotoLocation As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNews As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreadsPause As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssNewsThreads1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmNewsThreads1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads2 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads3 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads4 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads5 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads6 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads7 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsThreads8 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssNews1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmNewsSubscribeNewsgroups As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsCountNewArticles As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsGetNewHeaders As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsRetryFailedArticles As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsDownloadNzb As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsDownloadNzbDummy As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssNews2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmNewsMessageHeader As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssNewsMessage1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tssNews3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmNewsPost As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsReplyNewsgroup As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsEmailAuthor As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsBlockAuthor As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmTools As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmToolsWizard As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmToolsRules As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmToolsCompleteness As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmToolsTest As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssTools1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmToolsReset As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmToolsLookup As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssTools2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmToolsStatistic As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmToolsOptions As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmHelpHelp As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmHelpFAQ As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmHelpAbout As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssHelp1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmHelpUpdate As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmHelpHomepage As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmHelpPurchase As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tssHelp2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsmHelpEmail As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tstMain As System.Windows.Forms.ToolStrip
  Friend WithEvents tsbOpen As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSaveAs As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbUnpack As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSet As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbToggle As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbFind As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbLayout As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip5 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbGroupNone As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbGroupDate As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbGroupAuthor As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbGroupSeries As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbGroupType As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbGroupPosting As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip6 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbAll As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip7 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip8 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbEnter As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip9 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbPause As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSubscribeNewsgroups As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip10 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbRules As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbStatistic As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbOptions As System.Windows.Forms.ToolStripButton
  Friend WithEvents tssToolstrip11 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
  Friend WithEvents sstMain As System.Windows.Forms.StatusStrip
  Friend WithEvents tslList As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslIndex As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslView As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslFileProcessor As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslBrowser As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslHeaders As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslPending As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslSpeed As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tslQuit As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents tstWindow As System.Windows.Forms.ToolStrip
  Friend WithEvents tsbServer As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbAccount As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbNewsgroup As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbNzb As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbQueue As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbLibrary As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbManager As System.Windows.Forms.ToolStripButton
  Friend WithEvents spcSpeedbar As Garviza.Common.SplitContainer
  Friend WithEvents spcHelpbar As Garviza.Common.SplitContainer
  Friend WithEvents Criteria As Garviza.Common.EntryBox
  Friend WithEvents cmsContext As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents SpeedBar As Garviza.Common.SpeedBar
  Friend WithEvents Tmr As System.Windows.Forms.Timer
  Friend WithEvents Nfi As System.Windows.Forms.NotifyIcon

End Class
