Option Compare Text

Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Small pictures of image files for the File and Library lists. Add queues a file; the picture is
''' made in the background and handed on by Ready, on the thread that made the component. Made
''' pictures are kept, so Item gives them at once later.
''' </summary>
Public Class Thumbnails
    Inherits Component

    Public Event Ready(ByVal sender As Thumbnails, ByVal Filename As String, ByVal Thumbnail As Image)

    Private WithEvents Bw As New BackgroundWorker
    Private Pending As New Queue(Of String)
    Private Made As New Dictionary(Of String, Image)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Lock As New Object
    Private _Size As New Size(64, 64)

    Public Sub New()
        Bw.WorkerReportsProgress = True
    End Sub

    ''' <summary>
    ''' The largest size of a picture; the file's sides keep their ratio inside it.
    ''' </summary>
    Public Property Size() As Size
        Get
            Return _Size
        End Get
        Set(ByVal value As Size)
            If value = _Size Then Return
            _Size = value
            Clear()
        End Set
    End Property

    ''' <summary>
    ''' The picture of a file already made, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Filename As String) As Image
        Get
            Dim Result As Image = Nothing
            SyncLock Lock
                Made.TryGetValue(Filename, Result)
            End SyncLock
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Queues an image file. Other files and files already made are passed over.
    ''' </summary>
    Public Sub Add(ByVal Filename As String)
        If TypeList.Item(Filename).Type <> TypeList.Types.Picture Then Return
        SyncLock Lock
            If Made.ContainsKey(Filename) OrElse Pending.Contains(Filename) Then Return
            Pending.Enqueue(Filename)
        End SyncLock
        If Not Bw.IsBusy Then Bw.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Drops the queue and the made pictures.
    ''' </summary>
    Public Sub Clear()
        SyncLock Lock
            Pending.Clear()
            For Each Picture As Image In Made.Values
                Picture.Dispose()
            Next
            Made.Clear()
        End SyncLock
    End Sub

    Private Sub Bw_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles Bw.DoWork
        Do
            Dim Filename As String
            SyncLock Lock
                If Pending.Count = 0 Then Exit Do
                Filename = Pending.Dequeue
            End SyncLock
            Dim Thumbnail As Image = Make(Filename, _Size)
            If Thumbnail Is Nothing Then Continue Do
            SyncLock Lock
                Made(Filename) = Thumbnail
            End SyncLock
            Bw.ReportProgress(0, Filename)
        Loop
    End Sub

    Private Sub Bw_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles Bw.ProgressChanged
        Dim Filename As String = CStr(e.UserState)
        Dim Thumbnail As Image = Item(Filename)
        If Thumbnail IsNot Nothing Then RaiseEvent Ready(Me, Filename, Thumbnail)
    End Sub

    Private Sub Bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles Bw.RunWorkerCompleted
        ' Files queued while the worker was ending.
        SyncLock Lock
            If Pending.Count = 0 Then Return
        End SyncLock
        Bw.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The picture of a file scaled into Size, or Nothing when the file can't be read.
    ''' </summary>
    Private Shared Function Make(ByVal Filename As String, ByVal Size As Size) As Image
        Try
            Using Stream As New MemoryStream(File.ReadAllBytes(Filename)), Picture As Image = Image.FromStream(Stream)
                Dim Factor As Double = Math.Min(1, Math.Min(Size.Width / Picture.Width, Size.Height / Picture.Height))
                Dim Thumbnail As New Bitmap(Math.Max(1, CInt(Picture.Width * Factor)), Math.Max(1, CInt(Picture.Height * Factor)))
                Using g As Graphics = Graphics.FromImage(Thumbnail)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(Picture, 0, 0, Thumbnail.Width, Thumbnail.Height)
                End Using
                Return Thumbnail
            End Using
        Catch
            Return Nothing
        End Try
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Clear()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
