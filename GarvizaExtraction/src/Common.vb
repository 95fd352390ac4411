Option Compare Text
Option Strict On
Option Explicit On
''' <summary>File name rules and the running of the outside tools, shared by the classes of this part</summary>
Friend Module Common
    ''' <summary>Is this an extension of a repair file? (.par, .par2, .p00 to .p99)</summary>
    Friend Function IsRepair(ByVal Extension As String) As Boolean
        Return Text.RegularExpressions.Regex.IsMatch(Extension, "^\.(par2?|p\d\d)$", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
    ''' <summary>Is this an extension of an archive or archive part? (.rar, .zip, .ace, .7z, .c00 to .z99, .000 to .999)</summary>
    Friend Function IsExtract(ByVal Extension As String) As Boolean
        Return Text.RegularExpressions.Regex.IsMatch(Extension, "^\.(rar|zip|ace|7z|[cr-z]\d\d|\d\d\d)$", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
    ''' <summary>The name shared by all files of a set: "movie.part01.rar" and "movie.vol03+04.par2" both give "movie"</summary>
    Friend Function Basename(ByVal FileName As String) As String
        Return Text.RegularExpressions.Regex.Replace(IO.Path.GetFileNameWithoutExtension(FileName), "(?<=.)\.(part\d+|vol\d+\+\d+)$", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
    ''' <summary>Quotes one argument of a tool's command line</summary>
    Friend Function Quote(ByVal Value As String) As String
        Return """" & Value.Replace("""", "\""") & """"
    End Function
    ''' <summary>Runs a tool to its end and returns its exit code (-1 when it could not start); Output gets all it printed, StdOut only its standard output</summary>
    Friend Function RunTool(ByVal Tool As String, ByVal Arguments As String, ByVal Folder As String, ByRef Output As String, Optional ByRef StdOut As String = Nothing) As Integer
        Dim Buffer As New Text.StringBuilder, Errors As New Text.StringBuilder
        Dim Add As Diagnostics.DataReceivedEventHandler = Sub(sender, e) If e.Data IsNot Nothing Then Buffer.AppendLine(e.Data)
        Dim AddError As Diagnostics.DataReceivedEventHandler = Sub(sender, e) If e.Data IsNot Nothing Then Errors.AppendLine(e.Data)
        Try
            Using p As New Diagnostics.Process
                With p.StartInfo
                    .FileName = Tool : .Arguments = Arguments : .WorkingDirectory = Folder
                    .UseShellExecute = False : .CreateNoWindow = True
                    .RedirectStandardInput = True : .RedirectStandardOutput = True : .RedirectStandardError = True
                    .StandardOutputEncoding = Text.Encoding.UTF8 : .StandardErrorEncoding = Text.Encoding.UTF8
                End With
                AddHandler p.OutputDataReceived, Add
                AddHandler p.ErrorDataReceived, AddError
                p.Start()
                'No tool may wait for an answer
                p.StandardInput.Close()
                p.BeginOutputReadLine()
                p.BeginErrorReadLine()
                p.WaitForExit()
                StdOut = Buffer.ToString
                Output = StdOut & Errors.ToString
                Return p.ExitCode
            End Using
        Catch ex As Exception
            StdOut = Buffer.ToString
            Output = StdOut & Errors.ToString & ex.Message
            Return -1
        End Try
    End Function
    ''' <summary>Runs the work on a background thread</summary>
    Friend Sub Background(ByVal Work As Action)
        Dim t As New Threading.Thread(Sub() Work())
        t.IsBackground = True
        t.Start()
    End Sub
    ''' <summary>Calls the action on the thread of the context (directly when there is none)</summary>
    Friend Sub Post(ByVal Context As Threading.SynchronizationContext, ByVal Action As Action)
        If Context Is Nothing Then
            Action()
        Else
            Context.Post(Sub(State) Action(), Nothing)
        End If
    End Sub
End Module
