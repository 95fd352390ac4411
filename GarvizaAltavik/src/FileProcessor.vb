' Runs queued copy, move and delete jobs one at a time on a BackgroundWorker. Copy, Move and
' Delete append a job to a list guarded by SyncLock and start the worker only when it is idle, and
' the worker loop keeps taking the head job until the list is empty. Each finished job is reported
' through ProgressChanged as ItemDone, and when the worker ends with nothing left, Completed is
' raised with whether a cancel dropped pending jobs.
Imports System.ComponentModel

Public Class FileProcessor

#Region "Members"

    Public Enum Commands
        Delete
        Move
        Copy
    End Enum

    Public Structure Item
        Dim Command As Commands
        Dim Source As String
        Dim Destination As String
    End Structure

    Private WithEvents Bw As New BackgroundWorker
    Private Items As New List(Of Item)

#End Region

#Region "Initialization"

    Public Sub New()
        Bw.WorkerSupportsCancellation = True
        Bw.WorkerReportsProgress = True
    End Sub

#End Region

#Region "Methods"

    Public Sub Copy(ByVal Source As String, ByVal Destination As String)
        Dim item As Item
        item.Command = Commands.Copy
        item.Source = Source
        item.Destination = Destination
        SyncLock Items : Items.Add(item) : End SyncLock
        ' A job added while the worker runs is picked up by its While loop instead of starting it
        ' a second time.
        If Not Bw.IsBusy Then Bw.RunWorkerAsync()
    End Sub

    Public Sub Move(ByVal Source As String, ByVal Destination As String)
        Dim item As Item
        item.Command = Commands.Move
        item.Source = Source
        item.Destination = Destination
        SyncLock Items : Items.Add(item) : End SyncLock
        If Not Bw.IsBusy Then Bw.RunWorkerAsync()
    End Sub

    Public Sub Delete(ByVal Filename As String)
        Dim item As Item
        item.Command = Commands.Delete
        item.Source = Filename
        SyncLock Items : Items.Add(item) : End SyncLock
        If Not Bw.IsBusy Then Bw.RunWorkerAsync()
    End Sub

    Public Sub Cancel()
        Bw.CancelAsync()
    End Sub

    Private Sub Bw_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Bw.DoWork
        Dim item As Item
        While Count() > 0
            ' The head job is removed only after it has run, so Involved still reports its source
            ' while the copy, move or delete is in progress.
            SyncLock Items : item = Items.Item(0) : End SyncLock
            Select Case item.Command
                Case Commands.Move
                    Files.CopyMove(item.Source, item.Destination, True, , , , True)
                Case Commands.Copy
                    Files.CopyMove(item.Source, item.Destination, False, , , , True)
                Case Commands.Delete
                    Files.Delete(item.Source, , True)
            End Select
            SyncLock Items : Items.RemoveAt(0) : End SyncLock
            Bw.ReportProgress(0, item)
            ' Cancel takes effect between jobs: the running one finishes, the rest are dropped and
            ' the result is set to True; if nothing remains, the result stays empty and Completed
            ' reports False.
            If Bw.CancellationPending AndAlso Count() > 0 Then
                SyncLock Items : Items.Clear() : End SyncLock
                e.Result = True
            End If
        End While
    End Sub

    Private Sub Bw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Bw.ProgressChanged
        ' BackgroundWorker raises ProgressChanged in the synchronization context of the thread
        ' that called RunWorkerAsync, so ItemDone handlers can update the UI.
        RaiseEvent ItemDone(Me, e.UserState)
    End Sub

    Private Sub Bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Bw.RunWorkerCompleted
        ' A job added after the worker's last look at the list starts it again.
        If Count() > 0 Then Bw.RunWorkerAsync() : Exit Sub
        RaiseEvent Completed(Me, e.Result)
    End Sub

    Public Function Count() As Integer
        SyncLock Items : Return Items.Count : End SyncLock
    End Function

    ''' <summary>
    ''' Only source paths are compared: the path itself or a path below it. Destinations are not
    ''' checked.
    ''' </summary>
    Public Function Involved(ByVal Filename As String) As Boolean
        ' The lock is held for the whole scan because the worker removes items from another
        ' thread.
        SyncLock Items
            For Each i As Item In Items
                If Files.Below(Filename, i.Source) Then Return True
            Next
        End SyncLock
        Return False
    End Function

#End Region

#Region "Events"

    Public Event ItemDone(ByVal sender As FileProcessor, ByVal Item As Item)
    Public Event Completed(ByVal sender As FileProcessor, ByVal Cancelled As Boolean)

#End Region

End Class
