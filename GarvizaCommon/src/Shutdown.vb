Option Compare Text

''' <summary>
''' A class to handle shutdown and logoff.
''' </summary>
Public Class Shutdown
    ''' <summary>
    ''' Logs off the current user.
    ''' </summary>
    Public Shared Sub Logoff()
        StartShutdown("/l")
    End Sub
    ''' <summary>
    ''' Hibernates the computer.
    ''' </summary>
    Public Shared Sub Hibernate()
        StartShutdown("/h")
    End Sub
    ''' <summary>
    ''' Shuts down the computer.
    ''' </summary>
    Public Shared Sub Shutdown()
        StartShutdown("/s /t 0")
    End Sub
    ''' <summary>
    ''' Shuts off the computer.
    ''' </summary>
    Public Shared Sub Poweroff()
        StartShutdown("/p")
    End Sub
    ''' <summary>
    ''' Restarts the computer.
    ''' </summary>
    Public Shared Sub Restart()
        StartShutdown("/r /t 0")
    End Sub
    Private Shared Sub StartShutdown(ByVal Args As String)
        Dim Proc = New Process()
        With Proc.StartInfo
            .FileName = "shutdown.exe"
            .Arguments = Args
            .CreateNoWindow = True
            .WindowStyle = ProcessWindowStyle.Hidden
        End With
        Proc.Start()
    End Sub
End Class
