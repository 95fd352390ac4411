Option Compare Text
Option Strict On
Option Explicit On
''' <summary>Unpacks (repairs and extracts) a collection of UnpackItems</summary>
Public Class Unpack
    ''' <summary>Defines the type of file deletion to be applied to repair files and start archives.</summary>
    Public Enum DeleteModes
        Keep
        MoveToBin
        Delete
    End Enum
    Private _DeleteMode As DeleteModes = DeleteModes.Keep
    Private _Items As New List(Of UnpackItem)
    Private Current As UnpackItem 'Current item being processed
    Private Stopped As Boolean 'Set when not completing anymore items
    Private WithEvents Repair As Repair
    Private WithEvents Extract As Extract
    Public Event Started(ByVal sender As Unpack, ByVal e As UnpackItem)
    Public Event Ended(ByVal sender As Unpack, ByVal e As UnpackItem)
    ''' <summary>Are we working on something currently?</summary>
    Public ReadOnly Property Busy() As Boolean
        Get
            ' Busy is true while a Repair or Extract object is held. The completion handlers clear
            ' theirs first, so the Start call made from EndItem is not blocked.
            Return Repair IsNot Nothing OrElse Extract IsNot Nothing
        End Get
    End Property
    ''' <summary>New Unpack items requiring further processing</summary>
    Public ReadOnly Property Items() As List(Of UnpackItem)
        Get
            Return _Items
        End Get
    End Property
    ''' <summary>What happens to repair files and archives after a successful unpack</summary>
    Public Property DeleteMode() As DeleteModes
        Get
            Return _DeleteMode
        End Get
        Set(ByVal value As DeleteModes)
            _DeleteMode = value
        End Set
    End Property
    Private Sub Repair_Completed(ByVal sender As Repair, ByVal e As Repair.RepairEventArgs) Handles Repair.Completed
        ' This is cleared before any EndItem call because EndItem calls Start, which does nothing
        ' while Busy is true.
        Repair = Nothing 'Remove link
        'Set output data
        Current._RepairOutput = e.Output
        Current._RepairBlocks = e.MissingBlocks
        'Handle result of the repair operation
        Select Case e.Result
            Case Repair.Results.BlocksNeeded
                'Can't do anything
                EndItem(UnpackItem.Results.BlocksNeeded)

            Case Repair.Results.Ok
                ' Under Visual Basic string comparison Nothing equals String.Empty, so an item
                ' with no archive part also ends here.
                If Current.ExtractName <> String.Empty Then
                    'Start extracting
                    Extract = New Extract(Current.ExtractName)
                    Extract.Start(Current.Path)
                Else
                    'Nothing
                    EndItem(UnpackItem.Results.Checked)
                End If

            Case Repair.Results.Repaired
                'Rescan the directory for extract names
                Current.Rescan()
                If Current.ExtractName <> String.Empty Then
                    'Start extracting
                    Extract = New Extract(Current.ExtractName)
                    Extract.Start(Current.Path)
                Else
                    'Nothing
                    EndItem(UnpackItem.Results.Repaired)
                End If
        End Select
    End Sub
    Private Sub Extract_OnExtract(ByVal sender As Extract, ByVal e As Extract.ExtractEventArgs) Handles Extract.OnExtract
        Extract = Nothing
        'Handle extraction
        Select Case e.Error
            Case Extract.Errors.None
                EndItem(UnpackItem.Results.Extracted)
            Case Extract.Errors.Password
                EndItem(UnpackItem.Results.Password)
            ' Any other extraction error is reported as Corrupted.
            Case Else
                EndItem(UnpackItem.Results.Corrupted)
        End Select
    End Sub
    ''' <summary>Scans the directory for files to unpack</summary>
    Public Function Scan(ByVal Path As String) As Boolean
        'Files grouped by Basename
        Dim Groups As New Dictionary(Of String, UnpackItem)(StringComparer.OrdinalIgnoreCase)
        'Read files in directory
        Dim d As New IO.DirectoryInfo(Path)
        ' Only the top level of the folder is read. Subfolders are not scanned.
        For Each fi As IO.FileInfo In d.GetFiles
            If Common.IsRepair(fi.Extension) OrElse Common.IsExtract(fi.Extension) Then
                'Find item
                Dim Basename As String = Common.Basename(fi.Name)
                Dim ui As UnpackItem = Nothing
                ' The dictionary ignores case in its keys, as the = comparisons in these files do
                ' under Option Compare Text.
                If Not Groups.TryGetValue(Basename, ui) Then
                    ui = New UnpackItem(Path, Basename)
                    Groups.Add(Basename, ui)
                End If
                'Add file to unpack item
                ui.Add(fi)
            End If
        Next
        For Each ui As UnpackItem In Groups.Values
            'Add item
            _Items.Add(ui)
            ' Returns True only when at least one group was found. Items are appended, so scanning
            ' the same folder twice queues each group twice.
            Scan = True
        Next

    End Function
    Public Sub Start() 'Start with the next item
        'Not busy?
        If _Items.Count > 0 AndAlso Not Stopped AndAlso Not Busy Then StartItem(_Items(0))
    End Sub
    Public Sub [Stop]() 'Initiate a stop of the process
        ' The running repair or extraction carries on. Stopped keeps EndItem from taking another
        ' item and is cleared there, so a later Start goes on with the queue.
        Stopped = True
    End Sub
    Public Sub Start(ByVal ui As UnpackItem)
        ' Only while nothing runs; the queued items wait for the next Start without an argument.
        If Busy Then Exit Sub
        Stopped = True
        StartItem(ui)
    End Sub
    Private Sub StartItem(ByVal ui As UnpackItem)
        'Initialize
        Current = ui
        ' The item is removed before Started is raised. An item not in the list is still
        ' processed.
        _Items.Remove(ui)
        'Raise event
        RaiseEvent Started(Me, Current)
        'Do we have a repair?
        If Current.RepairName IsNot Nothing Then
            'Repair
            Repair = New Repair(Current.RepairName)
            Repair.Start()
        ElseIf Current.ExtractName IsNot Nothing Then
            'Don't have a repair but have an archive
            'Extract 
            Extract = New Extract(Current.ExtractName)
            Extract.Start(Current.Path)
        Else
            'No repair item
            EndItem(UnpackItem.Results.NothingFound)
        End If
    End Sub
    'End of item handling
    Private Sub EndItem(ByVal state As UnpackItem.Results)
        'Set result
        Current._Result = state
        'Delete any non-needed files?
        Select Case state
            ' Only these results lead to cleanup. A set that needs blocks, is corrupted, has a
            ' password or had nothing found keeps all its files.
            Case UnpackItem.Results.Extracted, UnpackItem.Results.Checked, UnpackItem.Results.Repaired
                'Delete repair files
                Dim d As New IO.DirectoryInfo(Current.Path)
                'Process each file
                For Each fi As IO.FileInfo In d.GetFiles
                    ' The folder is listed again, so files created by the repair are also matched
                    ' by base name.
                    If Common.IsRepair(fi.Extension) OrElse Common.IsExtract(fi.Extension) Then
                        'Join
                        If Common.Basename(fi.Name) = Current.Basename Then
                            Select Case Me.DeleteMode
                                Case DeleteModes.Keep
                                    'Do nothing
                                Case DeleteModes.Delete
                                    'Delete file
                                    fi.Delete()
                                Case DeleteModes.MoveToBin
                                    'Move file to Windows Recycle bin
                                    My.Computer.FileSystem.DeleteFile(fi.FullName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
                            End Select
                        End If
                    End If
                Next fi
        End Select

        'Send out event
        RaiseEvent Ended(Me, Current)
        'Do the next item, unless stopped
        If Stopped Then Stopped = False Else Start()
    End Sub
End Class
