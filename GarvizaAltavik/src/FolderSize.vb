' Counts files, subfolders and total bytes under a directory on a BackgroundWorker, which starts
' as soon as the object is constructed. GetStat walks the tree depth first and adds into the
' shared Result structure. When a Static Every object allows, it asks for a progress report, and
' the handler raises Progress with the running totals. Completed carries the totals reached when
' the walk ends.
Imports System.ComponentModel
Imports System.IO

Public Class FolderSize

    Private WithEvents Bw As New BackgroundWorker
    ''' <summary>
    ''' Canceled is only checked on entry to GetStat, so a cancel takes effect at the next folder.
    ''' Completed still fires afterwards, with partial totals.
    ''' </summary>
    Private Canceled As Boolean
    Private Directory As String
    Private Result As ResultItem
    Public Event Progress(ByVal Result As ResultItem)
    Public Event Completed(ByVal Result As ResultItem)

    Public Structure ResultItem
        Public Subfolders As Int32
        Public Files As Int32
        Public Size As Long
    End Structure

    Public Sub New(ByVal Directory As String)
        Me.Directory = Directory
        Bw.WorkerReportsProgress = True
        Bw.RunWorkerAsync()
    End Sub
    Public Sub Cancel()
        Canceled = True
    End Sub
    Private Sub Bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Bw.DoWork
        GetStat(Directory)
    End Sub
    Private Sub Bw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Bw.ProgressChanged
        RaiseEvent Progress(Result)
    End Sub
    Private Sub Bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Bw.RunWorkerCompleted
        RaiseEvent Completed(Result)
    End Sub
    Private Sub GetStat(ByVal Directory As String)
        ' On Error Resume Next keeps one unreadable folder or file from ending the whole walk.
        On Error Resume Next
        If Canceled Then Exit Sub
        Dim Info As New DirectoryInfo(Directory)
        For Each Item As FileInfo In Info.GetFiles
            ' A listing that failed enters the loop once, with no item.
            If Item Is Nothing Then Exit For
            Result.Files += 1
            Result.Size += Item.Length
        Next
        For Each Item As DirectoryInfo In Info.GetDirectories
            If Item Is Nothing Then Exit For
            ' Because it is Static, one Every instance is shared across every recursive call, so
            ' report timing spans the whole tree.
            Static Every As New Garviza.Common.Every(1.0, Garviza.Common.Every.Modes.Seconds)
            ' The value 50 is ignored, because the progress handler sends Result rather than a
            ' percentage.
            If Every.True() Then Bw.ReportProgress(50)
            Result.Subfolders += 1
            GetStat(Item.FullName)
        Next
    End Sub

End Class
