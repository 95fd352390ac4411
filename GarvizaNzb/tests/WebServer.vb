''' <summary>
''' Starts the stand-in web server (stubs/webserver.py) on 127.0.0.1 and routes every WebClient
''' through it as the proxy; stops it when the tests are done. Files names the folder it serves other
''' hosts' files from (its own files/ where none is given).
''' </summary>
Public Class WebServer
    Implements IDisposable

    Private Server As Process

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Friend Sub New(ByVal Files As String)
        Dim Root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(Root, "stubs", "webserver.py"))
            Root = IO.Path.GetDirectoryName(Root.TrimEnd("/"c, "\"c))
        Loop

        ' Port 0: the server takes a free port and names it in its first line
        Dim Info As New ProcessStartInfo("python3", """" & IO.Path.Combine(Root, "stubs", "webserver.py") & """ 0" & If(Files Is Nothing, "", " --files """ & Files & """"))
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Server = Process.Start(Info)
        Dim Port As Integer = CInt(Server.StandardOutput.ReadLine().Split(" "c)(1))
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", Port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.WaitForExit()
    End Sub

End Class
