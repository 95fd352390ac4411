' Implements the Edit menu and toolbar commands of the main window: add, set, delete, cut, copy
' and paste. Each handler first points the help pane at its topic, then branches on the current
' List. It either opens a dialog prefilled from the selected grid rows or changes DB, Manager jobs
' and the files on disk directly. Changes usually end with tsmViewRefresh.PerformClick to rebuild
' the grid, and then SetState. Option Compare Text makes the string comparisons against grid
' values ignore case.
Option Compare Text

Imports Garviza.Common
Imports Garviza.Common.FastGrid
Imports Garviza.Nzb
Imports Garviza.Nzb.Common
Imports System.Security.Permissions
Imports System.IO

Partial Public Class MainForm
  Inherits MyForm

#Region "     MainForm: Declarations"

  ''' <summary>
  ''' Message list behind the Group and Article views; Set passes it to ArticleForm as the source,
  ''' and Delete trashes items in it and then calls Flush.
  ''' </summary>
  Public Article As ArticleList

  Friend WithEvents tsmViewAll As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmViewRefresh As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmNewsMessage As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents spcBrowser As Garviza.Common.SplitContainer
  Friend WithEvents Browser As Garviza.Altavik.Browser
  Friend WithEvents Help As Garviza.Altavik.HelpBrowser
  ''' <summary>
  ''' Grid whose Tag holds a different object per list: an ArticleItem, an NzbItem, or a path string
  ''' for Library and File rows.
  ''' </summary>
  Friend WithEvents Fgr As Garviza.Common.FastGrid
  ''' <summary>
  ''' Its Path gives the starting folder for a new FileForm.
  ''' </summary>
  Friend WithEvents Psl As Garviza.Common.PathSelector

#End Region


#Region "     Edit Menu Strip"

  ''' <summary>
  ''' A clipboard add takes priority; only when AddByClip declines does the current list decide what
  ''' is added.
  ''' </summary>
  Private Sub tsmEditAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditAdd.Click, tsbAdd.Click
    Dim Server As ServerForm
    Dim Account As AccountForm
    Dim File As FileselectForm
    Dim Library As FileselectForm
    Dim Path As String
    Dim Progress As ProgressForm
    Dim Change As Boolean
    Dim Item As Garviza.Common.FileItem

    Help.Browse("editadd")

    ' Returning here also skips SetState at the end.
    If AddByClip() Then Return

    Select Case List

      Case Lists.Server
        Server = New ServerForm
        If Server.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
          RegisterServers()
          ' The thread count is reapplied at the manager's current maximum once the changed server
          ' set is registered.
          SetThreads(Manager.Threads.Maximum)
          tsmViewRefresh.PerformClick()
          ' The refresh rebuilds the rows, so the new server is found again by the host typed into
          ' the dialog.
          fgr.CurrentRow = fgr.FindFirst(Server.typHost.Text, "Server")
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so each dialog here is
        ' disposed explicitly.
        Server.Dispose() : Server = Nothing

      Case Lists.Account
        Account = New AccountForm
        If Account.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
          tsmViewRefresh.PerformClick()
          fgr.CurrentRow = fgr.FindFirst(Account.typName.Text, "Account")
        End If
        Account.Dispose() : Account = Nothing

      Case Lists.NzbDownload
        File = New FileselectForm
        File.Text = "Open NZB file"
        File.Mode = FileselectForm.Modes.File
        File.Extension = ".nzb"
        File.MustExist = True
        File.OptionText = "&Delete NZB-file afterwards"
        File.OptionChecked = Setting.Main.Other.DeleteNzb
        File.Filename = Setting.Main.Other.OpenNzbPath
        If File.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
          ' The NZB file is deleted only after NzbOpen has added it.
          If NzbOpen(File.Filename) AndAlso File.OptionChecked Then Files.Delete(File.Filename, fgr)
        End If
        ' The path and checkbox are saved whatever the dialog result, so the dialog reopens with
        ' them next time.
        Setting.Main.Other.OpenNzbPath = File.Filename
        Setting.Main.Other.DeleteNzb = File.OptionChecked
        File.Dispose() : File = Nothing

      Case Lists.Library
        Library = New FileselectForm
        Library.Text = "Add to Library"
        Library.Mode = FileselectForm.Modes.Folder
        Library.OptionText = "&Including sub-directories"
        Library.OptionChecked = Setting.Main.Other.AddLibrarySubdirs
        Library.Filename = Setting.Main.Other.AddLibraryPath
        If Library.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
          Path = Library.Filename
          ' A bare drive such as "D:" is turned into "D:\", the drive root, since "D:" alone means
          ' the current folder on that drive.
          If Path.Length = 2 Then Path &= "\"
          Progress = New ProgressForm("Add to Library", 0)
          For Each Item In New FileEnum(Path, Library.OptionChecked)
            ' When Next returns False, enumeration stops; files already added stay in the library.
            If Not Progress.Next(Item.Path) Then Exit For
            DB.Library.Add(Item.FullName)
            ' Records that at least one file was added, so the grid is refreshed only when
            ' something changed.
            Change = True
          Next
          Progress.CloseAndDispose()
          If Change Then tsmViewRefresh.PerformClick()
        End If
        Setting.Main.Other.AddLibraryPath = Library.Filename
        Setting.Main.Other.AddLibrarySubdirs = Library.OptionChecked
        Library.Dispose() : Library = Nothing

      Case Lists.File
        With New FileForm
          ' The new file dialog starts in the folder chosen in the path selector.
          .Folder = psl.Path
          If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            tsmViewRefresh.PerformClick()
            fgr.CurrentRow = fgr.FindFirst(.typName.Text, "File")
          End If
          .Dispose()
        End With
    End Select

    SetState()

  End Sub

  ''' <summary>
  ''' With no selected rows, nothing happens. Otherwise the key of every selected row goes into the
  ''' dialog, so one dialog edits them all together.
  ''' </summary>
  Private Sub tsmEditSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditSet.Click, tsbSet.Click
    If fgr.SelectedRows.Count = 0 Then
    Else
      Select Case List
        Case Lists.Server
          Using Form As New ServerForm
            Help.Browse("editsetserver")
            For Each Row As Garviza.Common.FastGrid.Row In fgr.SelectedRows.Items
              Form.Servers.Add(CStr(Row.Value("Server")))
            Next
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
              RegisterServers()
              SetThreads(Manager.Threads.Maximum)
              tsmViewRefresh.PerformClick()
            End If
          End Using
        Case Lists.Account
          Using Form As New AccountForm
            Help.Browse("editsetaccount")
            For Each Row As Garviza.Common.FastGrid.Row In fgr.SelectedRows.Items
              Form.Accounts.Add(CStr(Row.Value("Account")))
            Next
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
              tsmViewRefresh.PerformClick()
            End If
          End Using
        Case Lists.Newsgroup
          Using Form As New NewsgroupForm
            Help.Browse("editsetnewsgroup")
            For Each Row As Garviza.Common.FastGrid.Row In fgr.SelectedRows.Items
              ' Servergroups for each selected newsgroup are created before the dialog opens.
              CreateServergroupsByNewsgroup(Row.Value("Newsgroup"))
              Form.Newsgroups.Add(CStr(Row.Value("Newsgroup")))
            Next
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then tsmViewRefresh.PerformClick()
          End Using
        ' Group and Article rows both carry an ArticleItem in Tag; only its Id is handed over, and
        ' the message list is the source.
        Case Lists.Group, Lists.Article
          Using Form As New ArticleForm
            Help.Browse("editsetarticle")
            Form.Source = Article
            For Each Row As Garviza.Common.FastGrid.Row In fgr.SelectedRows.Items
              Form.Articles.Add(DirectCast(Row.Tag, ArticleItem).Id)
            Next
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then tsmViewRefresh.PerformClick()
          End Using
        Case Lists.Search
          Using Form As New ArticleForm
            Help.Browse("editsetarticle")
            ' Search rows have the same shape, but their ids refer to the Search list.
            Form.Source = Search
            For Each Row As Garviza.Common.FastGrid.Row In fgr.SelectedRows.Items
              Form.Articles.Add(DirectCast(Row.Tag, ArticleItem).Id)
            Next
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then tsmViewRefresh.PerformClick()
          End Using
        Case Lists.Queue
          Using Form As New QueueForm
            Help.Browse("editsetqueue")
            For Each Row As Garviza.Common.FastGrid.Row In fgr.SelectedRows.Items
              ' The Id column is 1-based and Jobs is 0-based; for example, Id 3 selects
              ' Jobs.Item(2).
              Form.Queues.Add(Manager.Jobs.Item(Row.Value("Id") - 1))
            Next
            If Form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then tsmViewRefresh.PerformClick()
          End Using
        Case Lists.File
          ' For files the dialog receives the grid itself, and its result is ignored, so no
          ' refresh follows here.
          Help.Browse("editsetfile")
          Using Form As New FileForm
            For Each Row As Garviza.Common.FastGrid.Row In fgr.SelectedRows.Items
              Form.Items.Add(DirectCast(Row.Tag, String))
            Next
            Form.Fgr = Fgr
            Form.ShowDialog(Me)
          End Using
      End Select
    End If

  End Sub

  Private Sub tsmEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditDelete.Click, tsbDelete.Click
    Dim Index As Integer
    Dim Name As String
    Dim Cnt As Integer

    Help.Browse("editdelete")

    ' Remembers the cursor row so it can be restored after rows are removed; it stays 0 when there
    ' is no current row.
    If Fgr.CurrentRow IsNot Nothing Then Index = Fgr.CurrentRow.Index

    Select Case List

      Case Lists.Server
        If MessageForm.Open("Do you really want to delete the selected servers?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
          For Each Row As Fastgrid.Row In Fgr.SelectedRows.Items
            Dim Server As ServerItem = DB.Server.Item(CStr(Row.Value("Server")))
            If Server IsNot Nothing Then DB.Server.Remove(Server.Host)
            ' Every servergroup of the deleted server is trashed, and Flush then applies the
            ' removals.
            For Each Servergroup As ServergroupItem In DB.Servergroup
              If Servergroup.Server = Row.Value("Server") Then Servergroup.Trash()
            Next
            DB.Servergroup.Flush()
            For Each Job As Manager.JobItem In Manager.Jobs
              ' An Ended of Date.MinValue marks an unfinished job. The unfinished List and Post jobs
              ' of this server are cancelled, and its Xover jobs, whose servergroups are gone.
              If Job.Ended = Date.MinValue Then
                Select Case Job.Command
                  ' Continue For moves on to the next job and skips QueueCancel. List and Post
                  ' jobs of other servers, Xover jobs whose servergroup still exists, and jobs
                  ' with any other command are kept.
                  Case Manager.JobItem.Commands.List, Manager.JobItem.Commands.Post : If Job.Tag.Server <> Row.Value("Server") Then Continue For
                  Case Manager.JobItem.Commands.Xover : If DB.Servergroup(Job.Tag.Servergroup) IsNot Nothing Then Continue For
                  Case Else : Continue For
                End Select
                QueueCancel(Job)
              End If
            Next
          Next
          RegisterServers()
          SetThreads(Manager.Threads.Maximum)
          tsmViewRefresh.PerformClick()
          FastGridGoto(Fgr, Index, True)
        End If

      Case Lists.Account
        If MessageForm.Open("Do you really want to delete the selected accounts?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
          ' One list is reused for every server. It is cleared, filled with the server's accounts
          ' minus the deleted one, and written back as an array; for example, {"a","b"} becomes
          ' {"b"} when "a" is deleted.
          With New List(Of String)
            For Each Row As Fastgrid.Row In Fgr.SelectedRows.Items
              Dim Account As AccountItem = DB.Account.Item(CStr(Row.Value("Account")))
              If Account IsNot Nothing Then DB.Account.Remove(Account.Name)
              For Each Server As ServerItem In DB.Server
                .Clear()
                For Each AccountName As String In Server.Accounts
                  If AccountName <> Row.Value("Account") Then .Add(AccountName)
                Next
                Server.Accounts = .ToArray
              Next
            Next
          End With
          tsmViewRefresh.PerformClick()
          FastGridGoto(Fgr, Index, True)
        End If

      Case Lists.Newsgroup
        If MessageForm.Open("Do you really want to delete the selected newsgroups?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
          For Each Row As Fastgrid.Row In Fgr.SelectedRows.Items
            Name = CStr(Row.Value("Newsgroup"))
            DB.Newsgroup.Remove(Name)
            For Each Servergroup As ServergroupItem In DB.Servergroup
              ' Servergroups of the newsgroup are trashed, then flushed, and the newsgroup's data
              ' file is deleted from disk.
              If Servergroup.Newsgroup = Name Then Servergroup.Trash()
            Next
            DB.Servergroup.Flush()
            Files.Delete(DB.Datafile(Name), Fgr)
          Next
          tsmViewRefresh.PerformClick()
          FastGridGoto(Fgr, Index, True)
        End If

      Case Lists.Group
        If Setting.Options.Behavior.NoConfirmArtDel OrElse
           MessageForm.Open("Do you really want to delete all messages of the selected groups?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then

          ' The progress total is the number of selected groups; cancelling stops after the
          ' current group and keeps the deletions done so far.
          With New ProgressForm("Delete", Fgr.SelectedRows.Count)
            For Each Row As Garviza.Common.FastGrid.Row In Fgr.SelectedRows.Items
              Name = CStr(Row.Value("Group"))
              If Not .Next(Name) Then Exit For
              For Each Item As ArticleItem In Article
                ' Only messages with a positive size whose group matches the row are trashed.
                If Item.Size > 0 AndAlso Name = ArticleGroup(Item) Then Item.Trash()
              Next
              Article.Flush()
              ' Removing a row above the cursor shifts the cursor up; for example, Index 5 with
              ' row 2 removed becomes 4, so the same following row stays selected.
              If Row.Index < Index Then Index -= 1
              Row.Remove()
            Next
            .CloseAndDispose()
          End With

          FastGridGoto(Fgr, Index, False)
          StatusbarListCount(0)
        End If

      Case Lists.Article, Lists.Search
        ' Static, so both prompts are translated on the first call only and then reused.
        Static AskMessages As String = Translate("Do you really want to delete the selected messages?")
        Static AskBrowser As String = Translate("Do you really want to delete the browser content?")
        If Setting.Options.Behavior.NoConfirmArtDel OrElse
           MessageForm.Open(CStr(IIf(Browser.Filename Is Nothing, AskMessages, AskBrowser)),
                            "Yes|No",
                            MessageForm.Images.Question,
                            Me) = "Yes" Then
          ' A running browse job is cancelled before its message or file is deleted.
          If Browsing.Job IsNot Nothing Then QueueCancel(Browsing.Job)
          ' With no file shown in the browser, the selected messages are deleted. Otherwise only
          ' the shown file is deleted, and the current row is redrawn.
          If Browser.Filename Is Nothing Then
            For Each Row As Garviza.Common.FastGrid.Row In Fgr.SelectedRows.Items
              DirectCast(Row.Tag, ArticleItem).Trash()
              If Row.Index < Index Then Index -= 1
              Row.Remove()
            Next
            Article.Flush()
            FastGridGoto(Fgr, Index, False)
            StatusbarListCount(0)
          Else
            Files.Delete(Browser.Filename)
            ListArticleItem(Fgr.CurrentRow, DirectCast(Fgr.CurrentRow.Tag, ArticleItem))
            For Each Item As Object In tsmNewsMessage.DropDownItems
              ' The first checked entry that is not a separator is removed. Exit For follows at
              ' once because the loop is enumerating the collection it just changed.
              If Not TypeOf (Item) Is ToolStripSeparator AndAlso Item.Checked Then
                tsmNewsMessage.DropDownItems.Remove(Item)
                Exit For
              End If
            Next
          End If
        End If

      Case Lists.NzbDownload
        If MessageForm.Open("Do you really want to delete the selected downloads?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
          Dim Item As NzbItem
          For Each Row As Garviza.Common.FastGrid.Row In Fgr.SelectedRows.Items
            Item = DirectCast(Row.Tag, NzbItem)
            ' The download is stopped before its record is removed by title.
            Item.Stop()
            DB.Nzb.Remove(Item.Title)
            Row.Remove()
          Next
          StatusbarListCount(0)
        End If

      Case Lists.Library
        ' The text parts are separated by "|"; the caption of the button pressed comes back as the
        ' answer.
        Dim Answer As String = MessageForm.Open("Do you really want to delete the selected items?|Please select what you want to delete?", "Library|File|Cancel", MessageForm.Images.Question, Me)
        Select Case Answer
          Case "Cancel"
          ' Both "Library" and "File" reach this branch; "Cancel" does nothing.
          Case Else
            ' "Library" removes the entries even when the browser shows one of their files.
            If Browser.Filename Is Nothing OrElse Answer = "Library" Then
              For Each Row As Garviza.Common.FastGrid.Row In Fgr.SelectedRows.Items
                If Row.Index < Index Then Index -= 1
                If Answer = "File" Then
                  ' "File" deletes from disk and counts failures in Cnt; these rows are not
                  ' removed from the grid here.
                  If Not Files.Delete(CStr(Row.Tag), Fgr) Then Cnt += 1
                Else
                  ' The library entry is removed by its path together with the row's Volume value.
                  DB.Library.Remove(CStr(Row.Tag), Row.Value("Volume"))
                  Row.Remove()
                End If
              Next
            Else
              ' "File" while the browser shows a file deletes only that file, not the selected
              ' rows.
              Files.Delete(Browser.Filename, Fgr)
            End If
            FastGridGoto(Fgr, Index, False)
            StatusbarListCount(DB.Library.Count)
            If ListHidden Then
              EnterItem()
            Else
              Fgr.Focus()
            End If
        End Select

      Case Lists.Queue
        If MessageForm.Open("Do you really want to cancel the selected job(s)?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
          Dim Id As Integer
          Dim Job As Manager.JobItem
          For Each Row As Garviza.Common.FastGrid.Row In Fgr.SelectedRows.Items
            ' The cursor index is moved up only when View All is unchecked.
            If Not tsmViewAll.Checked AndAlso Row.Index < Index Then Index -= 1
            Id = Row.Value("Id") - 1
            Job = Manager.Jobs.Item(Id)
            ' Jobs already done are left alone; every other state is cancelled.
            Select Case Job.State
              Case Manager.JobItem.States.Done
              Case Else : QueueCancel(Job)
            End Select
          Next
          FastGridGoto(Fgr, Index, False)
          StatusbarListCount(Manager.Jobs.Count)
        End If

      Case Lists.File
        If MessageForm.Open("Do you really want to delete the selected files?", "Yes|No", MessageForm.Images.Question, Me) = "Yes" Then
          For Each Row As Garviza.Common.FastGrid.Row In Fgr.SelectedRows.Items
            If Row.Index < Index Then Index -= 1
            If Not Files.Delete(CStr(Row.Tag), fgr) Then Cnt += 1
          Next
          FastGridGoto(Fgr, Index, False)
          StatusbarListCount(0)
          If ListHidden Then
            EnterItem()
          Else
            Fgr.Focus()
          End If
        End If

    End Select

    ' Cnt is nonzero only after failed deletions in the Library "File" choice or the File list;
    ' every other list leaves it at 0.
    Files.ShowError(Cnt)
    SetState()

  End Sub

  Private Sub tsmEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditCut.Click
    Help.Browse("editcut")
    ' Cut and copy leave the grid unchanged, so no refresh follows them.
    Garviza.Altavik.Clip.Cut()
  End Sub

  Private Sub tsmEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditCopy.Click
    Help.Browse("editcopy")
    Garviza.Altavik.Clip.Copy()
  End Sub

  Private Sub tsmEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditPaste.Click
    Help.Browse("editpaste")
    Garviza.Altavik.Clip.Paste()
    ' Only paste is followed by a refresh, so the grid shows whatever the paste added.
    tsmViewRefresh.PerformClick()
  End Sub

#End Region

End Class
