' Shows the details of one or more queued jobs and lets the user change their priority and target
' folder. On load, the first job fills every field. Each further job adds its size and received
' amount to the totals and blanks any field whose value differs, so a multi-selection shows only
' the values the jobs share. On OK, the chosen values are written to every job not yet started and
' to its DB.Queue entry. Callers must fill Queues before the form loads.
Option Compare Text

Imports Garviza.Common
Imports Garviza.Altavik.Manager

Public Class QueueForm
  Inherits MyForm

  Public Sub New()
    InitializeComponent()

    With Fgr.Columns
      .Add("I", FastGrid.Types.int, 24)
      .Add("Part")
      .Add("Server", FastGrid.Types.str, 200)
      .Add("Size").Format = Formats.Size
    End With

    Common.FastgridSetup(Fgr)
  End Sub

  ''' <summary>
  ''' Must hold at least one job before Load runs, because Load reads Queues.Item(0) without a
  ''' check.
  ''' </summary>
  Public Queues As New List(Of Manager.JobItem)
  Private PriorityChanged As Boolean = False

  Private Sub QueueForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    tcoQueue.ImageList = Icons.ImageList
    tabMain.ImageIndex = Icons.Type.Queue
    tabSources.ImageIndex = Icons.Type.Part

    Common.PrioritiesToCombobox(comPriority, False)

    Dim canChangePrio As Boolean
    Dim canChangeLocation As Boolean

    With Queues.Item(0)
      ' The Sources tab is kept only for a single Article job.
      If Queues.Count > 1 OrElse .Command <> JobItem.Commands.Article Then
        tcoQueue.TabPages.Remove(tabSources)
      Else
        Common.SourcesToFastgrid(DirectCast(.Tag.Source, Source), Fgr)
      End If
    End With

    Dim fst As New First
    For Each job As JobItem In Queues
      If fst.True Then
        typId.Value = job.Index + 1
        typDescription.Text = Common.JobDescription(job)
        typSize.Value = Common.KB(job.Tag.Size)
        typStarted.Value = job.Started
        typEnded.Value = job.Ended
        typReceived.Value = Common.KB(job.Received)
        typResult.Value = job.Message
        ' Priorities are 1-based and combo indexes are 0-based, so priority 3 selects index 2.
        comPriority.SelectedIndex = job.Priority - 1
        If job.Command = JobItem.Commands.Article Then
          Dim itm As QueueItem = DB.Queue(job.Tag.Id)
          If Not itm Is Nothing Then
            typIssue.Value = itm.Issue
            labExpires.Text = String.Format(Translate("(expires in {0} days)"), DB.Retention(typIssue.Value).ToString("0.0"))
            typPath.Value = job.Tag.Path
          End If
        End If
      Else
        typId.Type = TypeBox.Types.Text
        typId.Value = Count(Queues.Count) & " " & Translate("item(s)")
        typDescription.Clear()
        If job.Command = JobItem.Commands.Article Then
          Dim itm As QueueItem = DB.Queue(job.Tag.Id)
          If Not itm Is Nothing Then
            If typIssue.Value <> itm.Issue Then
              typIssue.Clear()
              labExpires.Text = ""
            End If
          End If
        End If
        typSize.Value += Common.KB(job.Tag.Size)
        typReceived.Value += Common.KB(job.Received)
        typStarted.Clear()
        typEnded.Clear()
        If typResult.Text <> job.Message Then typResult.Clear()
        If typPath.Value <> job.Tag.Path Then
          typPath.Clear()
        End If
        ' An index of -1 means the jobs have mixed priorities, and btnOk then leaves each job's
        ' priority as it is.
        If comPriority.SelectedIndex <> job.Priority - 1 Then comPriority.SelectedIndex = -1
      End If
      ' Priority stays editable if any job is unstarted, and the location if any Article job is
      ' unfinished.
      If job.Started = Nothing Then canChangePrio = True
      If job.Command = JobItem.Commands.Article AndAlso job.Ended = Nothing Then canChangeLocation = True
    Next

    If canChangePrio = False Then comPriority.Enabled = False
    If canChangeLocation = False Then typPath.Enabled = False : btnPath.Enabled = False
    ' Filling comPriority above raises SelectedIndexChanged, so the flag is reset here.
    PriorityChanged = False
  End Sub

  Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
    For Each job As JobItem In Queues
      If job.Started = Nothing Then
        If comPriority.SelectedIndex > -1 Then job.Priority = comPriority.SelectedIndex + 1
        If typPath.Edited Then job.Tag.Path = typPath.Value

        If job.Command = JobItem.Commands.Article Then
          Dim itm As QueueItem = DB.Queue(job.Tag.Id)
          If Not itm Is Nothing Then
            itm.Priority = job.Priority
            ' An empty path leaves the stored queue path unchanged.
            If typPath.Value <> "" Then itm.Path = typPath.Value
          End If
        End If
      End If
    Next

    ' Returns Cancel when nothing was changed, even though unstarted jobs were reassigned their
    ' existing values above.
    If PriorityChanged = False AndAlso typPath.Edited = False Then DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub comPriority_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comPriority.SelectedIndexChanged
    PriorityChanged = True
  End Sub

  Private Sub btnPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPath.Click
    With New FileselectForm
      .Mode = FileselectForm.Modes.Folder
      If typPath.Value <> "" Then
        .Filename = typPath.Value
      Else
        .Filename = Setting.Queue.Path
      End If

      If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
        typPath.Value = .Filename
        ' Reuses the priority flag so that choosing a folder also keeps OK from returning Cancel.
        PriorityChanged = True
      End If
      ' Saved even when the dialog is cancelled, so the last folder becomes the default.
      Setting.Queue.Path = .Filename
      .Dispose()
    End With
  End Sub

End Class
