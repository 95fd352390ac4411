Option Compare Text
Option Strict On
Option Explicit On
''' <summary>Lists and extracts an archive: 7-Zip (7zz) for zip, 7z and .001 splits, lsar/unar for rar</summary>
Public Class Extract
    ''' <summary>Error of a list or extraction; OK and None are the same value</summary>
    Public Enum Errors
        ''' <summary>
        ''' OK and None are both 0; Password and Failed take 1 and 2.
        ''' </summary>
        OK = 0
        None = 0
        Password
        Failed
    End Enum
    ''' <summary>One entry of the archive</summary>
    Public Class Item
        ''' <summary>
        ''' These fields are set only by the Friend constructor, so callers can read an entry but
        ''' neither make nor change one.
        ''' </summary>
        Private _Directory As Boolean, _Filename As String
        Friend Sub New(ByVal Directory As Boolean, ByVal Filename As String)
            _Directory = Directory : _Filename = Filename
        End Sub
        Public ReadOnly Property Directory() As Boolean
            Get
                Return _Directory
            End Get
        End Property
        ''' <summary>Path inside the archive</summary>
        Public ReadOnly Property Filename() As String
            Get
                Return _Filename
            End Get
        End Property
    End Class
    Public Class ListEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Items is the list that ListWork built. It holds whatever entries were read, even when
        ''' Error is not OK.
        ''' </summary>
        Private _Error As Errors, _Items As Generic.List(Of Item)
        Friend Sub New(ByVal [Error] As Errors, ByVal Items As Generic.List(Of Item))
            _Error = [Error] : _Items = Items
        End Sub
        Public ReadOnly Property [Error]() As Errors
            Get
                Return _Error
            End Get
        End Property
        Public ReadOnly Property Items() As Generic.List(Of Item)
            Get
                Return _Items
            End Get
        End Property
    End Class
    Public Class ExtractEventArgs
        Inherits EventArgs
        Private _Error As Errors, _Path As String
        Friend Sub New(ByVal [Error] As Errors, ByVal Path As String)
            _Error = [Error] : _Path = Path
        End Sub
        Public ReadOnly Property [Error]() As Errors
            Get
                Return _Error
            End Get
        End Property
        ''' <summary>The folder extracted to</summary>
        Public ReadOnly Property Path() As String
            Get
                Return _Path
            End Get
        End Property
    End Class
    Public Event OnList(ByVal sender As Extract, ByVal e As ListEventArgs)
    Public Event OnExtract(ByVal sender As Extract, ByVal e As ExtractEventArgs)
    Private _Archive As String, _Password As String
    ''' <summary>
    ''' The context is taken when the Extract is made, so OnList and OnExtract are posted to the
    ''' thread that created it; with no context they are raised on the worker thread.
    ''' </summary>
    Private Context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
    Public Sub New(ByVal Archive As String, Optional ByVal Password As String = "")
        ' A full path makes Folder absolute, and Folder is the directory each tool runs in. A
        ' Nothing password becomes "".
        _Archive = IO.Path.GetFullPath(Archive) : _Password = If(Password, "")
    End Sub
    Private ReadOnly Property IsRar() As Boolean
        Get
            ' Under Option Compare Text this comparison ignores case, so ".RAR" also goes to lsar
            ' and unar.
            Return IO.Path.GetExtension(_Archive) = ".rar"
        End Get
    End Property
    ''' <summary>Reads the entries of the archive; OnList follows</summary>
    Public Sub List()
        Common.Background(AddressOf ListWork)
    End Sub
    ''' <summary>Extracts the archive into the folder; OnExtract follows</summary>
    Public Sub Start(ByVal Path As String)
        Common.Background(Sub() ExtractWork(Path))
    End Sub
    Private Sub ListWork()
        Dim Output As String = Nothing, Listing As String = Nothing, rc As Integer
        Dim Items As New Generic.List(Of Item)
        If IsRar Then
            ' "--" ends the options, so an archive name starting with "-" is not taken as one.
            ' Listing gets only standard output for parsing, while Output also carries standard
            ' error for ErrorOf.
            rc = Common.RunTool("lsar", "-p " & Common.Quote(_Password) & " -- " & Common.Quote(_Archive), Folder, Output, Listing)
            'The first line names the archive and its type; a folder ends with "/"
            For Each Line As String In Lines(Listing).Skip(1)
                ' "d/" becomes a folder item "d", and "d/c.txt" becomes a file item with the
                ' platform separator.
                Items.Add(New Item(Line.EndsWith("/"), Native(Line.TrimEnd("/"c))))
            Next
        Else
            ' 7-Zip takes a switch value with no space, so -p and -o are joined to their quoted
            ' value; lsar and unar take -p as a separate argument.
            rc = Common.RunTool("7zz", "l -ba -slt -bd -p" & Common.Quote(_Password) & " -- " & Common.Quote(_Archive), Folder, Output, Listing)
            For Each Line As String In Lines(Listing)
                ' Each entry starts with a "Path = " line, and Substring(7) drops those 7
                ' characters.
                If Line.StartsWith("Path = ") Then
                    Items.Add(New Item(False, Native(Line.Substring(7))))
                ElseIf Line = "Folder = +" OrElse Line.StartsWith("Attributes = D") Then
                    ' This marks the item added last as a folder, so the entry's Path line must
                    ' come before its Folder or Attributes line.
                    Items(Items.Count - 1) = New Item(True, Items(Items.Count - 1).Filename)
                End If
            Next
        End If
        ' ErrorOf looks at the combined output because a password message can come on either
        ' stream.
        Dim e As New ListEventArgs(ErrorOf(rc, Output), Items)
        Common.Post(Context, Sub() RaiseEvent OnList(Me, e))
    End Sub
    Private Sub ExtractWork(ByVal Path As String)
        Dim Output As String = Nothing, rc As Integer
        If IO.Path.GetExtension(_Archive) = ".001" AndAlso PartMissing() Then
            ' This message contains no password phrase, so ErrorOf turns -1 into Failed.
            rc = -1 : Output = "A part of the split file is missing."
        ElseIf IsRar Then
            rc = Common.RunTool("unar", "-f -D -nr -p " & Common.Quote(_Password) & " -o " & Common.Quote(Path) & " -- " & Common.Quote(_Archive), Folder, Output)
        Else
            rc = Common.RunTool("7zz", "x -y -bd -p" & Common.Quote(_Password) & " -o" & Common.Quote(Path) & " -- " & Common.Quote(_Archive), Folder, Output)
        End If
        Dim e As New ExtractEventArgs(ErrorOf(rc, Output), Path)
        Common.Post(Context, Sub() RaiseEvent OnExtract(Me, e))
    End Sub
    Private Function ErrorOf(ByVal rc As Integer, ByVal Output As String) As Errors
        ' A zero exit code is OK whatever the output says. Only non-zero codes are searched for
        ' the two password phrases, ignoring case.
        If rc = 0 Then Return Errors.OK
        If Output.IndexOf("wrong password", StringComparison.OrdinalIgnoreCase) >= 0 OrElse Output.IndexOf("requires a password", StringComparison.OrdinalIgnoreCase) >= 0 Then Return Errors.Password
        Return Errors.Failed
    End Function
    ''' <summary>7-Zip joins the parts up to the first gap and reports no error: a part after a gap means one is missing</summary>
    Private Function PartMissing() As Boolean
        ' Drops ".001", so "s.7z.001" gives "s.7z".
        Dim Stem As String = _Archive.Substring(0, _Archive.Length - 4)
        Dim n As Integer = 2
        ' n ends at the first number with no part: with .001 and .002 present, n = 3.
        While IO.File.Exists(Stem & "." & n.ToString("000"))
            n += 1
        End While
        For Each File As String In IO.Directory.GetFiles(Folder, IO.Path.GetFileName(Stem) & ".???")
            Dim Number As Integer
            ' Non-numeric extensions fail TryParse and are skipped. With .001 and .003 present but
            ' no .002, n stays 2, and 3 > 2 returns True.
            If Integer.TryParse(IO.Path.GetExtension(File).Substring(1), Number) AndAlso Number > n Then Return True
        Next
        Return False
    End Function
    Private ReadOnly Property Folder() As String
        Get
            Return IO.Path.GetDirectoryName(_Archive)
        End Get
    End Property
    Private Shared Function Lines(ByVal Output As String) As String()
        ' vbCrLf is listed first so a CRLF splits once instead of leaving a stray CR; empty lines
        ' are dropped.
        Return Output.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function
    Private Shared Function Native(ByVal Name As String) As String
        ' The tools print paths with "/", while items use the platform separator.
        Return Name.Replace("/"c, IO.Path.DirectorySeparatorChar)
    End Function
End Class
