' Runs searches from the criteria box, turns downloaded message parts into files, and handles the
' file copy or move dialog, posting and quitting. A search clears the shared Search list and fills
' it in one of three ways: from the local article lists of the newsgroups, through the web
' providers of NzbSearch, or once for every stored favorite. Entries are merged by id, and each
' keeps the newsgroups it was found in. MessageSave runs once for each downloaded part of a job.
' It builds the file in the job's temporary files, and on the last part it moves the attachment to
' its folder, sets the job result, updates the queue row and the browser menu, and starts the next
' queued browse item. With Option Compare Text every string "=" here ignores case, so this applies
' to the criteria, author and path comparisons.
Option Compare Text

Imports System.IO
Imports Garviza.Common

Partial Public Class MainForm
    Inherits MyForm

    ''' <summary>
    ''' The criteria text is saved for the current list in every view, but a search only runs in the
    ''' Search view. A "*" searches all favorites, the Keyword source searches locally, and any
    ''' other source goes to a web provider. The box is disabled while this runs and enabled again
    ''' on both exits.
    ''' </summary>
    Private Sub CriteriaSearchNow()

        Criteria.Enabled = False
        Setting.Main.List.Criteria(List) = Criteria.Text
        If View = Views.Search Then
            Search.Clear()
            SearchTotalCount = 0
            Dim crt As New Criteria(Criteria.Text)
            ' Criteria that do not exist leave the Search list cleared and return before the
            ' refresh.
            If Not crt.Exists Then
                Criteria.Enabled = True
                Exit Sub
            End If
            If Criteria.Text = "*" Then
                CriteriaFavoritesSearch()
            ElseIf Setting.Main.Search.Source = Search.Sources.Keyword Then
                CriteriaSearchLocal(crt)
            Else
                CriteriaSearchWeb()
            End If
        End If
        tsmViewRefresh.PerformClick()
        Criteria.Enabled = True

    End Sub

    ''' <summary>
    ''' Scans the article list of each chosen newsgroup and applies, in order: a size above zero,
    ''' the age, the size mode, the author, expiry and the criteria match. An article passes only if
    ''' one of its sources leads to an existing server group whose server is not hidden. Passing
    ''' articles are added to Search once per id, and SearchTotalCount counts each new entry.
    ''' </summary>
    Private Sub CriteriaSearchLocal(Crt As Criteria)

        Dim serviceId, serverId, servergroupId, articleId As Integer

        Dim item As ArticleItem
        Dim servergroupItem As ServergroupItem
        Dim serverItem As ServerItem

        Dim newsgroups As String()
        ' An empty newsgroup setting means every subscribed newsgroup is searched.
        If Setting.Main.Search.Newsgroup = String.Empty Then
            newsgroups = DB.Newsgroup.Subscribed
        Else
            newsgroups = New String() {Setting.Main.Search.Newsgroup}
        End If

        ' With Age 30 the cutoff is now minus 30 days, and an article must be strictly newer than
        ' that.
        Dim expirationDate As DateTime = Now.AddDays(-Setting.Main.Search.Age)
        Dim hilite = Criteria.Text = "!"

        ' The progress form moves on once per newsgroup. A cancel leaves the outer loop before the
        ' next list is opened.
        Dim pf As New ProgressForm("Searching", newsgroups.Length, Nothing)
        For Each newsgroup In newsgroups
            If Not pf.Next(newsgroup) Then
                Exit For
            End If
            Dim articles As ArticleList = DB.Articles.Open(newsgroup)
            For Each item In articles
                If item.Size > 0 AndAlso item.Issue > expirationDate Then
                    ' And binds tighter than OrElse, so each mode is paired with its own
                    ' comparison. Larger keeps sizes at or above the setting and Smaller keeps
                    ' sizes at or below it. Any other mode rejects every article.
                    If (Setting.Main.Search.SizeMode = Garviza.Nzb.Common.SizeModes.Larger And item.Size >= Setting.Main.Search.Size) OrElse Setting.Main.Search.SizeMode = Garviza.Nzb.Common.SizeModes.Smaller And item.Size <= Setting.Main.Search.Size Then
                        ' An empty author accepts all posters; otherwise the name must match
                        ' whole, ignoring case.
                        If Setting.Main.Search.Author = String.Empty OrElse item.Name = Setting.Main.Search.Author Then
                            ' An expired article is kept only when unread articles are set to be
                            ' kept and this one is unread.
                            If Not DB.Expired(item.Issue) OrElse (Setting.Database.KeepUnreadArticles And item.Read = False) Then
                                ' With criteria "!", highlighted articles pass without a criteria
                                ' match; every other article still has to match.
                                If hilite AndAlso item.Highlite Then
                                ElseIf Crt.Exists AndAlso Not Crt.Match(item.Subject.Text) Then
                                    Continue For
                                End If
                                ' The source cursor is rewound before the walk and again after it,
                                ' because Exit Do can leave it part way through.
                                item.Source.First()
                                ' Takes the first source whose server group and server both exist
                                ' and whose priority is above Hidden. Exit Do stops after that
                                ' one, so an article is counted at most once per newsgroup.
                                Do While item.Source.Next(serviceId, serverId, servergroupId, articleId)
                                    servergroupItem = DB.Servergroup(servergroupId)
                                    If servergroupItem IsNot Nothing Then
                                        serverItem = DB.Server(servergroupItem.Server)
                                        If serverItem IsNot Nothing AndAlso serverItem.Priority > Common.Priorities.Hidden Then
                                            ' An article already found in an earlier newsgroup
                                            ' gets this newsgroup added instead of a second entry.
                                            Dim searchItem As ArticleItem = Search(item.Id)
                                            If searchItem Is Nothing Then
                                                searchItem = Search.Add(item.Id, item.Subject.Text, item.Size, item.Issue, item.Name, item.Email, item.Parts)
                                                searchItem.Source = item.Source
                                                searchItem.Read = item.Read
                                                searchItem.Highlite = item.Highlite
                                                SearchTotalCount += 1
                                            End If
                                            searchItem.Search.Newsgroups.Add(newsgroup)
                                            If Search.Count = Setting.Main.Search.Maximum Then
                                                ' A Maximum of zero or below never equals Count,
                                                ' which is at least one here, so the search then
                                                ' runs unlimited. The jump leaves both loops at once,
                                                ' so the current newsgroup's article list is closed
                                                ' first.
                                                DB.Articles.Close(articles.Newsgroup)
                                                GoTo SearchDone
                                            End If
                                            Exit Do
                                        End If
                                    End If
                                Loop
                                item.Source.First()
                            End If
                        End If
                    End If
                End If
            Next
            ' Each article list is closed after its scan.
            DB.Articles.Close(articles.Newsgroup)
        Next
SearchDone:
        pf.CloseAndDispose()


    End Sub

    ''' <summary>
    ''' Builds a favorite from the current search settings, so that a single search shares WebSearch
    ''' with the stored favorites. The provider name is found at Source minus one; for example,
    ''' Source 1 picks the first name.
    ''' </summary>
    Private Sub CriteriaSearchWeb()

        Dim f As New FavoriteItem()
        f.Criteria = Criteria.Text
        f.Age = Setting.Main.Search.Age
        f.Results = Setting.Main.Search.Maximum
        f.Source = NzbSearch.GetProviderNames()(Setting.Main.Search.Source - 1)
        f.Newsgroup = Setting.Main.Search.Newsgroup
        f.Author = Setting.Main.Search.Author
        f.SizeMode = Setting.Main.Search.SizeMode
        f.Size = Setting.Main.Search.Size
        WebSearch(f)
        ' Here the total is the whole Search count, unlike the local search, which counts its
        ' additions.
        SearchTotalCount = Search.Count

    End Sub

    ''' <summary>
    ''' Stored favorites run one after another into the same Search list, so results with equal
    ''' subjects from different favorites merge. Progress moves on after each search, so a cancel
    ''' stops once the current one is done.
    ''' </summary>
    Private Sub CriteriaFavoritesSearch()

        'zoek vall favorites
        Dim pf As New ProgressForm("Searching", DB.Favorites.Count, Nothing)
        For Each f In DB.Favorites
            WebSearch(f)
            If Not pf.Next(f.Criteria) Then
                Exit For
            End If
        Next
        pf.CloseAndDispose()
        SearchTotalCount = Search.Count

    End Sub

    ''' <summary>
    ''' Copies the favorite's settings onto the shared NzbSearch object and then runs Find. Each
    ''' result is keyed by a CRC of its subject, so results with the same subject become one entry
    ''' that lists several newsgroups.
    ''' </summary>
    Private Sub WebSearch(Item As FavoriteItem)

        With NzbSearch
            .Age = Item.Age
            .Maximum = Item.Results
            .Provider = Item.Source
            .Newsgroup = Item.Newsgroup
            .Poster = Item.Author
            .SizeMode = Item.SizeMode
            ' Sizes are stored in bytes and the provider takes megabytes; for example, 52428800 /
            ' 1024 ^ 2 gives 50.
            .SizeMB = Item.Size / 1024 ^ 2
        End With

        For Each result In NzbSearch.Find(Item.Criteria)

            Dim id = Crc.FromString(result.Subject)
            Dim searchItem As ArticleItem = Search(id)
            If searchItem Is Nothing Then
                Dim author As New Author(result.Poster)
                searchItem = Search.Add(id, result.Subject, result.Bytes, result.Date, author.Name, author.Email, 0)
                ' The read state comes from the database, looked up by subject and date.
                searchItem.Read = DB.NzbSearchState(result.Subject, result.Date)
                searchItem.Search.Result = result
            End If
            ' Appending String.Empty turns a Nothing newsgroup into an empty string.
            searchItem.Search.Newsgroups.Add(result.Newsgroup & String.Empty)

        Next

    End Sub

    ''' <summary>
    ''' With no current row nothing happens. Article, search and library rows open through the Enter
    ''' handler. In the file list a folder row clears the browser and any other row opens through
    ''' the same handler; all other lists do nothing.
    ''' </summary>
    Private Sub EnterItem()

        If Fgr.CurrentRow Is Nothing Then
            Exit Sub
        ElseIf List = Lists.Article OrElse List = Lists.Search OrElse List = Lists.Library Then
            tsmGotoEnter_Click(Me, EventArgs.Empty)
        ElseIf List = Lists.File Then
            If Fgr.CurrentRow.Value("I") Is Icons.Folder Then
                Browser.Clear()
            Else
                tsmGotoEnter_Click(Me, EventArgs.Empty)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for a target folder. With the option off, the selected files are copied or moved now,
    ''' with progress shown; with it on, they are handed to the FileProcessor and the rows are
    ''' recoloured. A cancelled dialog still saves the folder and option at NormalReturn.
    ''' </summary>
    Private Sub FileCopyMoveDialog(Move As Boolean)

        Dim ff As New FileselectForm
        With ff
            .Text = IIf(Move, "Move", "Copy")
            .Mode = FileselectForm.Modes.Folder
            .Filename = Setting.Main.Other.FileCopyMovePath
            .MustExist = True
            .OptionText = "Background task"
            .OptionChecked = Setting.Main.Other.FileCopyMoveOption
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                GoTo NormalReturn
            End If
            If Not .OptionChecked Then
                Dim pf As New ProgressForm(.Text, Fgr.SelectedRows.Count, .Filename(0))
                Dim failed As Integer = 0
                ' The flag is checked after every file, and once it reads Cancel no further files
                ' are processed.
                Dim flag As Files.CopyMoveFlags = Files.CopyMoveFlags.Ask
                Dim r As FastGrid.Row
                ' After a move the grid returns to this saved index and the list count in the
                ' status bar is refreshed.
                Dim index As Integer = If(Fgr.CurrentRow Is Nothing, 0, Fgr.CurrentRow.Index)
                For Each r In Fgr.SelectedRows.Items
                    Dim src As String = r.Tag
                    Dim filename As String = System.IO.Path.GetFileName(src)
                    ' The destination is the chosen folder plus the source file's leaf name.
                    Dim dst As String = .Filename & "\" & filename
                    If Not pf.Next(filename) Then
                        Exit For
                    ElseIf Not Files.CopyMove(src, dst, Move, Fgr, flag, pf, False) Then
                        failed += 1
                    End If
                    If flag = Files.CopyMoveFlags.Cancel Then
                        Exit For
                    End If
                Next
                pf.CloseAndDispose()
                Files.ShowError(failed)
                If Move Then
                    Common.FastgridGoto(Fgr, index, False)
                    StatusbarListCount(0)
                End If
            Else
                For Each r In Fgr.SelectedRows.Items
                    Dim src As String = r.Tag
                    Dim filename As String = System.IO.Path.GetFileName(src)
                    Dim dst As String = .Filename & "\" & filename
                    If Move Then
                        FileProcessor.Move(src, dst)
                    Else
                        FileProcessor.Copy(src, dst)
                    End If
                    r.ForeColor = Setting.Options.Appearance.Colors.ProcessItems
                Next
                ' The status label shows how many jobs the FileProcessor holds.
                tslFileProcessor.Text = Strings.Count(FileProcessor.Count)
            End If
        End With

NormalReturn:
        ' The folder and option are saved whether the dialog was confirmed or cancelled.
        Setting.Main.Other.FileCopyMovePath = ff.Filename
        Setting.Main.Other.FileCopyMoveOption = ff.OptionChecked
        ff.Dispose()
        ff = Nothing

    End Sub

    ''' <summary>
    ''' Part 1 overwrites TempFile with its named bodies and records the name; more than one part
    ''' with no name is an error. Later parts are appended, and on the last part the file is moved,
    ''' the job gets its result and the browser is updated.
    ''' </summary>
    Private Sub MessageSave(Job As Manager.JobItem)

        Dim HasErrors As Boolean = False
        Dim message As New Message(Job.Connection.Nntp.ArticleData.Items)
        If message.Part = 1 Then
            ' A job started again starts without the error of an earlier run.
            Job.Result = Nntp.Results.None
            For Each body As Message.BodyItem In message.Bodies
                If body.Name <> String.Empty AndAlso body.Size > 0 Then
                    Job.Tag.Name = body.Name
                    Job.Tag.Part = 1
                    body.ToFile(Job.Tag.TempFile, Message.BodyItem.FileModes.Overwrite)
                    ' For the Bommanews format the total size from the first part is kept, because
                    ' later parts use it to decode.
                    If message.Format = Message.Formats.Bommanews Then Job.Tag.Size = message.Size
                End If
                If body.Error <> Message.BodyItem.Errors.None Then
                    HasErrors = True
                End If
            Next
            If message.Parts > 1 And Job.Tag.Name = String.Empty Then
                HasErrors = True
            End If
            If Job Is Browsing.Job Then
                Browsing.Message = message
            End If
        Else
            ' If a later Bommanews part decoded to nothing, it is decoded again with the stored
            ' size and a chunk size taken from the file so far. For example, 300000 bytes with
            ' Tag.Part 4 gives 300000 \ 3 = 100000.
            If message.Bodies.Count = 0 Then
                If message.Format = Message.Formats.Bommanews Then
                    message.Size = Job.Tag.Size
                    message.Chunksize = FileLen(Job.Tag.PrevFile) \ (Job.Tag.Part - 1)
                    message.Decode()
                    If message.Bodies.Count > 0 Then
                        GoTo Decoding
                    End If
                End If
                ' A part that still has no body adds nothing to the file and goes straight to the
                ' last-part check.
                GoTo NoFile
            End If
Decoding:
            Dim body As Message.BodyItem = message.Bodies.Item(0)
            Try
                ' Each later part is appended to PrevFile, and the file is then renamed to
                ' TempFile. The growing file moves from one name to the next as parts arrive. An
                ' append or rename failure loses data, so it is an error.
                body.ToFile(Job.Tag.PrevFile, Message.BodyItem.FileModes.Append)
                System.IO.File.Move(Job.Tag.PrevFile, Job.Tag.TempFile)
            Catch
                HasErrors = True
            End Try
            ' A DecodeNone flag never counts as an error, and a Last flag counts only on the final
            ' part.
            Dim errors As Message.BodyItem.Errors = body.Error And Not Message.BodyItem.Errors.DecodeNone
            If message.Part < message.Parts Then
                errors = errors And Not Message.BodyItem.Errors.Last
            End If
            If errors <> Message.BodyItem.Errors.None Then
                HasErrors = True
            End If
        End If
NoFile:
        ' Only the last part finishes the job. Errors from earlier parts arrive through
        ' Job.Result.
        If message.Part = message.Parts Then
            If Job.Tag.Path = String.Empty Then
                ' The server group id is the third source value with its sign flipped; for
                ' example, a stored -7 gives group 7.
                Dim servergroupId As Integer = -CType(Job.Tag, JobTag).Source.ToArray()(2)
                Dim servergroupItem As ServergroupItem = DB.Servergroup(servergroupId)
                If servergroupItem IsNot Nothing Then
                    Job.Tag.Path = servergroupItem.Path
                End If
            End If
            ' An empty path or a folder that does not exist falls back to the default download
            ' folder.
            If Job.Tag.Path = String.Empty OrElse Not Directory.Exists(Job.Tag.Path) Then
                Job.Tag.Path = Setting.Options.Behavior.DownloadFolder
            End If
            Dim body As Message.BodyItem
            ' In a single part, each named, non-empty, non-executable body is written and moved on
            ' its own. Its name then becomes the leaf that MoveAttachment returns, which may have
            ' been renamed to a free name.
            If message.Parts = 1 Then
                For Each body In message.Bodies
                    If body.Name <> String.Empty AndAlso body.Size > 0 AndAlso Common.NotExe(body.Name) Then
                        Job.Tag.Name = body.Name
                        body.ToFile(Job.Tag.TempFile, Message.BodyItem.FileModes.Overwrite)
                        body.Name = System.IO.Path.GetFileName(MoveAttachment(Job))
                    End If
                Next
            ElseIf Job.Tag.Name <> String.Empty AndAlso Common.NotExe(Job.Tag.Name) Then
                Dim attachment As String = MoveAttachment(Job)
                If Job Is Browsing.Job AndAlso Browsing.Message IsNot Nothing AndAlso Browsing.Message.Bodies.Count > 0 Then
                    Browsing.Message.Bodies.Item(0).Name = System.IO.Path.GetFileName(attachment)
                End If
            End If
            Dim articleResultText As String
            ' Other: an earlier part or the move of the file failed.
            If HasErrors OrElse Job.Result = Nntp.Results.Other Then
                articleResultText = Strings.Result(Nntp.Results.Other)
                Job.Result = Nntp.Results.Other
                Job.Message = articleResultText
                QueueResult(Job.Tag.Id, Nntp.Results.Other)
            Else
                articleResultText = Strings.Result(Nntp.Results.Article)
                Job.Result = Nntp.Results.Article
                Job.Message = articleResultText
                QueueResult(Job.Tag.Id, Nntp.Results.Article)
            End If
            If View = Views.Queue Then
                ' The queue row is found by its Id column, using the job index plus one.
                Dim r As FastGrid.Row = Fgr.FindFirst(Job.Index + 1, "Id")
                If r IsNot Nothing Then
                    r.Value("Result") = articleResultText
                    QueueProgress(Job, r, False)
                End If
            End If
            If Job Is Browsing.Job Then
                If HasErrors Then
                    tslBrowser.Text = String.Empty
                End If
                If Browsing.Message Is Nothing Then
                    Browsing.Message = message
                End If
                Dim toolStripMenuItemHighest As ToolStripMenuItem = Nothing
                Dim toolStripMenuItemMenuHighest As ToolStripMenuItem = Nothing
                Dim bodyHighest, bodyMenuHighest As Message.BodyItem
                ' The first two menu items stay, and the rest are rebuilt from the bodies. Unnamed
                ' bodies appear as text labelled with their first line, and named bodies appear
                ' only if they are non-empty and not executable. The largest attachment opens
                ' first, or else the largest text body, or else the header.
                With tsmNewsMessage.DropDownItems
                    While .Count > 2
                        .RemoveAt(.Count - 1)
                    End While
                    For Each body In Browsing.Message.Bodies
                        If body.Name = String.Empty Then
                            Dim toolStripMenuItem As ToolStripMenuItem = .Add(body.ToString.Trim.Split(vbCr)(0), Icons.Message, AddressOf tsmNewsMessageItem_Click)
                            toolStripMenuItem.Tag = body
                            If bodyMenuHighest Is Nothing OrElse body.Size > bodyMenuHighest.Size Then
                                bodyMenuHighest = body
                                toolStripMenuItemMenuHighest = toolStripMenuItem
                            End If
                        ElseIf body.Size > 0 AndAlso Common.NotExe(body.Name) Then
                            Dim toolStripMenuItem As ToolStripMenuItem = .Add(body.Name, TypeList.Item(body.Name).Image, AddressOf tsmNewsMessageItem_Click)
                            toolStripMenuItem.Tag = body
                            If bodyHighest Is Nothing OrElse body.Size > bodyHighest.Size Then
                                bodyHighest = body
                                toolStripMenuItemHighest = toolStripMenuItem
                            End If
                        End If
                    Next
                End With
                If bodyHighest IsNot Nothing Then
                    Dim position As Double
                    ' When the browser already shows this file, its position is kept across the
                    ' reload. The path comparison ignores case.
                    If Browser.Filename = Browsing.Job.Tag.Path + "\" + toolStripMenuItemHighest.Text Then
                        position = Browser.Position
                        tsmNewsMessageItem_Click(toolStripMenuItemHighest, Nothing)
                        Browser.Position = position
                    Else
                        tsmNewsMessageItem_Click(toolStripMenuItemHighest, Nothing)
                    End If
                    toolStripMenuItemHighest.ShortcutKeys = Windows.Forms.Keys.Shift Or Windows.Forms.Keys.Control Or Windows.Forms.Keys.X
                ElseIf bodyMenuHighest IsNot Nothing Then
                    tsmNewsMessageItem_Click(toolStripMenuItemMenuHighest, Nothing)
                    toolStripMenuItemMenuHighest.ShortcutKeys = Windows.Forms.Keys.Shift Or Windows.Forms.Keys.Control Or Windows.Forms.Keys.X
                Else
                    tsmNewsMessageHeader_Click(Me, EventArgs.Empty)
                End If
                ' The next queued browse item starts at Highest priority. It uses the temporary
                ' folder only when the item is not already in the download queue.
                If Browsing.Queue.Count > 0 Then
                    Dim item As ArticleItem = Browsing.Queue.Item(0)
                    Browsing.Queue.RemoveAt(0)
                    Dim folder As String = IIf(DB.Queue(item.Id) Is Nothing, Folders.Temporary, Nothing)
                    Browsing.Job = ArticleQueue(item.Id, item.Subject.Text, item.Source, Common.Priorities.Highest, item.Size, item.Issue, folder)
                End If
            End If
        ElseIf HasErrors Then
            ' Kept for the last part, which gives the job its result.
            Job.Result = Nntp.Results.Other
        End If
        ' The state is refreshed after every part, not only the last.
        SetState()

    End Sub

    ''' <summary>
    ''' If the target already holds an identical file, the temporary file is deleted and the
    ''' existing path is returned. Otherwise the file moves to a free name based on the target.
    ''' </summary>
    Private Function MoveAttachment(ByVal Job As Manager.JobItem) As String

        Dim attachement As String = Job.Tag.Path + "\" + LeafName(Job.Tag.Name)
        If File.Exists(attachement) AndAlso Files.Compare(Job.Tag.TempFile, attachement) Then
            Files.Delete(Job.Tag.TempFile, Fgr, False)
        Else
            ' If the move fails, the intended path is still returned and the job's result is
            ' Other. Only downloads not made for browsing go into the library.
            attachement = Files.Free(attachement)
            Try
                System.IO.File.Move(Job.Tag.TempFile, attachement)
                If Job IsNot Browsing.Job Then
                    DB.Library.Add(attachement)
                End If
            Catch
                Job.Result = Nntp.Results.Other
            End Try
        End If
        Return attachement

    End Function

    ''' <summary>
    ''' Keeps the text after the last "\", "/" or ":"; for example, "a/b:c.txt" gives "c.txt". With
    ''' none of them, LastIndexOfAny gives -1, so the whole string is returned.
    ''' </summary>
    Private Shared Function LeafName(ByVal Value As String) As String

        Return Value.Substring(Value.LastIndexOfAny(New Char() {"\"c, "/"c, ":"c}) + 1)

    End Function

    ''' <summary>
    ''' Only a confirmed post refreshes the queue list, if it is shown, and starts the manager.
    ''' </summary>
    Private Sub Post(ByVal ReplyTo As Message)

        Dim pf As New PostForm()
        pf.ReplyTo = ReplyTo
        If pf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If List = Lists.Queue Then
                tsmViewRefresh.PerformClick()
            End If
            ManagerStart()
        End If
        pf.Dispose()

    End Sub

    ''' <summary>
    ''' A shown dialog can cancel the quit or schedule it, and both return at QuitEnd without
    ''' quitting. Otherwise the layout, settings and database are saved. Then the chosen shutdown
    ''' action runs if AllowExit is set, and the application restarts or the form closes.
    ''' </summary>
    Private Sub Quit(ByVal Show As Boolean, ByVal Restart As Boolean, ByVal AllowExit As Boolean)
        ' Quitting blocks a nested call while a quit is running. Every path ends at QuitEnd, which
        ' clears it.
        If Not Quitting Then
            Quitting = True
            If Show Then
                Help.Browse("filequit")
                Dim qf As New QuitForm()
                qf.When = QuitWhen
                qf.Time = QuitTime
                qf.Mode = QuitMode
                If qf.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    qf.Dispose()
                    GoTo QuitEnd
                Else
                    QuitWhen = qf.When
                    QuitTime = qf.Time
                    QuitMode = qf.Mode
                    qf.Dispose()
                    Select Case QuitWhen
                        Case QuitForm.Whens.QueueComplete
                            tslQuit.Image = My.Resources.Scheduled17
                            tslQuit.ToolTipText = Translate("Scheduled quit when downloads are completed")
                            GoTo QuitEnd
                        Case QuitForm.Whens.Time
                            ' A time already past moves to the next day; for example, 08:00 chosen
                            ' at 09:00 means tomorrow at 08:00.
                            If QuitTime < Now Then
                                QuitTime = QuitTime.AddDays(1)
                            End If
                            tslQuit.Image = My.Resources.Scheduled17
                            tslQuit.ToolTipText = String.Format(Translate("Scheduled quit on {0}"), Strings.DateTime(QuitTime))
                            GoTo QuitEnd
                    End Select
                End If
            End If
            ' Window bounds are saved only in the Normal state, and splitter positions and the
            ' window state only when not minimized. A hidden form saves neither.
            If Me.Visible Then
                If WindowState = FormWindowState.Normal Then
                    Setting.Main.Form.Width = Me.Width
                    Setting.Main.Form.Height = Me.Height
                    Setting.Main.Form.Left = Me.Left
                    Setting.Main.Form.Top = Me.Top
                End If
                If WindowState <> FormWindowState.Minimized Then
                    Setting.Main.Form.WindowState = WindowState
                    Setting.Main.Layout.SplitSpeedBar = spcSpeedbar.SplitterDistance
                    Setting.Main.Layout.SplitHelpBar = spcHelpbar.SplitterDistance
                    Setting.Main.Layout.SplitBrowser = spcBrowser.SplitterDistance
                End If
            End If
            Setting.Main.Layout.View = View
            Setting.Main.Layout.Split = LayoutSplit
            Setting.Main.Layout.ToolBarVisible = tsmViewToolbar.Checked
            Setting.Main.Layout.WindowBarVisible = tsmViewWindowBar.Checked
            Setting.Main.Layout.SpeedBarVisible = tsmViewSpeedbar.Checked
            Setting.Main.Layout.HelpVisible = tsmHelpHelp.Checked
            Setting.Main.Browser.AutoFit = Browser.AutoFit
            Setting.Main.Browser.Zoom = Browser.Zoom
            Setting.Main.Browser.Ratio = Browser.Ratio
            Setting.Main.Other.Pause = tsmNewsThreadsPause.Checked
            Setting.Main.List.ThumbsVisible = tsmViewThumbnails.Checked
            ' Settings and the database are saved before any logoff, hibernate or shutdown runs.
            Setting.Save()
            DB.ClearUp()
            DB.Save()
            If AllowExit Then
                Select Case QuitMode
                    Case QuitForm.ShutdownModes.Logoff
                        Shutdown.Logoff()
                    Case QuitForm.ShutdownModes.Hibernate
                        Shutdown.Hibernate()
                    Case QuitForm.ShutdownModes.Shutdown
                        Shutdown.Shutdown()
                    Case QuitForm.ShutdownModes.Poweroff
                        Shutdown.Poweroff()
                End Select
            End If
            If Restart Then
                Application.Restart()
            Else
                Close()
            End If
QuitEnd:
            Quitting = False
        End If
    End Sub

End Class
