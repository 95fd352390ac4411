Option Compare Text

Imports System.ComponentModel
Imports System.Net

''' <summary>
''' Fetches the program from its URL in the background. The events come on the thread that called
''' Start (the UI thread in a form). The file is kept only when its assembly version is newer than
''' the running program's, and then takes the running program's place.
''' </summary>
Public Class Updater

    Public Event Progress(ByVal sender As Updater, ByVal Percent As Integer)
    ''' <summary>A newer program was fetched and put in place of this one, Filename (the old one kept as Filename.old).</summary>
    Public Event Completed(ByVal sender As Updater, ByVal Filename As String)
    ''' <summary>The program at the URL is not newer than this one.</summary>
    Public Event UpToDate(ByVal sender As Updater)
    Public Event Failed(ByVal sender As Updater, ByVal ex As Exception)

    Private Url As String
    Private WithEvents Client As WebClient
    Private Target As String

    Public Sub New(ByVal Url As String)
        Me.Url = Url
    End Sub

    Public ReadOnly Property Busy As Boolean
        Get
            Return Client IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Starts the download beside the program as "its file name.new". Does nothing while busy.
    ''' </summary>
    Public Sub Start()
        If Busy Then Exit Sub
        Target = Reflection.Assembly.GetEntryAssembly.Location & ".new"
        Client = New WebClient
        Client.DownloadFileAsync(New Uri(Url), Target)
    End Sub

    Public Sub Cancel()
        If Busy Then Client.CancelAsync()
    End Sub

    Private Sub Client_DownloadProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs) Handles Client.DownloadProgressChanged
        RaiseEvent Progress(Me, e.ProgressPercentage)
    End Sub

    Private Sub Client_DownloadFileCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs) Handles Client.DownloadFileCompleted
        Client.Dispose()
        Client = Nothing
        If e.Cancelled Then
            IO.File.Delete(Target)
        ElseIf e.Error IsNot Nothing Then
            IO.File.Delete(Target)
            RaiseEvent Failed(Me, e.Error)
        Else
            Dim Newer As Boolean
            Try
                Dim fetched As Version = Reflection.AssemblyName.GetAssemblyName(Target).Version
                Newer = fetched > Reflection.Assembly.GetEntryAssembly.GetName.Version
            Catch ex As Exception
                IO.File.Delete(Target)
                RaiseEvent Failed(Me, ex)
                Exit Sub
            End Try
            If Newer Then
                ' A running program's file can be renamed but not overwritten: it goes aside as
                ' .old and the fetched one takes its name, so that the restart runs the new version.
                Dim exe As String = Reflection.Assembly.GetEntryAssembly.Location
                IO.File.Delete(exe & ".old")
                IO.File.Move(exe, exe & ".old")
                IO.File.Move(Target, exe)
                RaiseEvent Completed(Me, exe)
            Else
                IO.File.Delete(Target)
                RaiseEvent UpToDate(Me)
            End If
        End If
    End Sub

End Class
