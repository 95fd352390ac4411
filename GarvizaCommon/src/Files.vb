' Lists folder contents as FileItem objects, either lazily through FileEnum or all at once through
' FileList, optionally descending into subfolders. FileEnum and FileList read folders with
' DirectoryInfo and wrap each entry in a FileItem. FileItem hides whether it holds a file or a
' folder and exposes attributes, times, size and a registry-derived type name. FileEnum keeps its
' pending folders and the files found so far in lists that every enumerator shares, so a later
' pass replays what an earlier pass has already read.
Option Compare Text
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' Reads folders only as far as enumeration asks, so a caller that stops early never scans the rest
''' of the tree.
''' </summary>
Public Class FileEnum
    Implements Collections.IEnumerable

#Region " Properties "
    ''' <summary>
    ''' Queue of folders not yet read; each one is removed from the front as it is read, and
    ''' subfolders are appended at the back, giving a breadth-first walk.
    ''' </summary>
    Private Folders As New List(Of String)
    Private Recursive As Boolean
    ''' <summary>
    ''' Every file found so far, kept across enumerators, so a second pass returns these before
    ''' reading any folder still queued.
    ''' </summary>
    Private Files As New List(Of FileItem)

    ''' <summary>
    ''' Number of items the current pass has returned; any new enumerator or Reset sets it back to
    ''' zero.
    ''' </summary>
    Private _Count As Integer
    ReadOnly Property Count() As Integer
        Get
            Return _Count
        End Get
    End Property

#End Region

    Private Class FileEnumerator
        Implements Collections.IEnumerator

        Public Sub New(ByRef Parent As FileEnum)
            Me.Parent = Parent
            ' Each pass counts from zero, as after Reset.
            Parent._Count = 0
        End Sub

        Dim Parent As FileEnum
        ''' <summary>
        ''' Starts before the first item, so the first MoveNext lands on index 0.
        ''' </summary>
        Dim Index As Integer = -1
        ReadOnly Property Current() As Object Implements Collections.IEnumerator.Current
            Get
                Return Parent.Files(Index)
            End Get
        End Property

        ''' <summary>
        ''' Returns an already found file if one is left; otherwise reads queued folders until a new
        ''' file appears or the queue is empty.
        ''' </summary>
        Function MoveNext() As Boolean Implements Collections.IEnumerator.MoveNext
            Index += 1
            If Index < Parent.Files.Count Then
                Parent._Count += 1
                Return True
            End If

            If Parent.Folders.Count = 0 Then
                Return False
            End If

            Dim DI As DirectoryInfo
            ' Unreadable folders are not fatal: the failing statement is skipped and the loop goes
            ' on with the next folder.
            On Error Resume Next
            ' Empty folders add nothing, so the loop keeps reading until at least one new file
            ' appears or the queue is empty. For example, if Index is 3, Files holds 3 items and
            ' the next folder is empty, the loop goes on to the following folder.
            Do
                DI = New DirectoryInfo(Parent.Folders(0))
                Parent.Folders.RemoveAt(0)
                ' One statement each: when reading fails it is skipped whole, and nothing is added.
                If Parent.Recursive Then
                    Parent.Folders.AddRange(Array.ConvertAll(DI.GetDirectories(), Function(SDI) SDI.FullName))
                End If

                Parent.Files.AddRange(Array.ConvertAll(DI.GetFiles(), Function(FI) New FileItem(FI)))

                If Index < Parent.Files.Count Or Parent.Folders.Count = 0 Then Exit Do
            Loop
            If Index < Parent.Files.Count Then
                Parent._Count += 1
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Only rewinds the position; folders already removed from the queue are not read again,
        ''' and their files are replayed from the cached list.
        ''' </summary>
        Public Sub Reset() Implements Collections.IEnumerator.Reset
            Index = -1
            Parent._Count = 0
        End Sub
    End Class

    Function GetEnumerator() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
        Return New FileEnumerator(Me)
    End Function

    ''' <summary>
    ''' Nothing is read here; the first MoveNext reads the starting folder.
    ''' </summary>
    Public Sub New(ByVal Directory As String, ByVal Recursive As Boolean)
        Me.Folders.Add(Directory)
        Me.Recursive = Recursive
    End Sub

End Class

''' <summary>
''' Wraps either a FileInfo or a DirectoryInfo and gives both the same properties, with
''' directory-specific answers for Path and Length.
''' </summary>
Public Class FileItem
    ''' <summary>
    ''' Held as Object, so every member access below is late bound and works for either wrapped
    ''' type.
    ''' </summary>
    Dim Source As Object

    Public Sub New(ByVal Item As DirectoryInfo)
        Source = Item
    End Sub

    Public Sub New(ByVal Item As FileInfo)
        Source = Item
    End Sub

    Public Sub New(ByVal Filename As String)
        ' Uses the Directory bit of the path's attributes to decide which wrapper to build.
        If (GetAttr(Filename) And FileAttribute.Directory) Then
            Source = New DirectoryInfo(Filename)
        Else
            Source = New FileInfo(Filename)
        End If
    End Sub

    Public Property Hidden() As Boolean
        Get
            Return (Source.Attributes And FileAttributes.Hidden) > 0
        End Get
        Set(ByVal value As Boolean)
            ' Each attribute setter reads the current attribute set, changes one bit and writes
            ' the set back, so the other attribute bits are kept.
            If value Then
                Source.Attributes = Source.Attributes Or FileAttributes.Hidden
            Else
                Source.Attributes = Source.Attributes And (Not FileAttributes.Hidden)
            End If
        End Set
    End Property

    Public Property Archive() As Boolean
        Get
            Return (Source.Attributes And FileAttributes.Archive) > 0
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Source.Attributes = Source.Attributes Or FileAttributes.Archive
            Else
                Source.Attributes = Source.Attributes And (Not FileAttributes.Archive)
            End If
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return (Source.Attributes And FileAttributes.ReadOnly) > 0
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Source.Attributes = Source.Attributes Or FileAttributes.ReadOnly
            Else
                Source.Attributes = Source.Attributes And (Not FileAttributes.ReadOnly)
            End If
        End Set
    End Property

    Public Property System() As Boolean
        Get
            Return (Source.Attributes And FileAttributes.System) > 0
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Source.Attributes = Source.Attributes Or FileAttributes.System
            Else
                Source.Attributes = Source.Attributes And (Not FileAttributes.System)
            End If
        End Set
    End Property

    ReadOnly Property Exists() As Boolean
        Get
            ' Reports whether a wrapped object is held, not whether the path is still on disk.
            Return Not (Source Is Nothing)
        End Get
    End Property

    ReadOnly Property Name() As String
        Get
            Return Source.Name
        End Get
    End Property

    ReadOnly Property NameWithoutExt() As String
        Get
            ' Taken from Name, not FullName, so the result has no folder part.
            Return Global.System.IO.Path.GetFileNameWithoutExtension(Source.Name)
        End Get
    End Property

    ReadOnly Property Path() As String
        Get
            If TypeOf Source Is DirectoryInfo Then
                ' A drive root has no parent, and gives Nothing as GetDirectoryName does.
                Return CType(Source, DirectoryInfo).Parent?.FullName
            Else
                Return CType(Source, FileInfo).DirectoryName
            End If
        End Get
    End Property

    ReadOnly Property Extension() As String
        Get
            Return Source.Extension
        End Get
    End Property

    ReadOnly Property FullName() As String
        Get
            Return Source.FullName
        End Get
    End Property

    ReadOnly Property LastAccessTime() As Date
        Get
            Return Source.LastAccessTime
        End Get
    End Property

    ReadOnly Property LastWriteTime() As Date
        Get
            Return Source.LastWriteTime
        End Get
    End Property

    ReadOnly Property CreationTime() As Date
        Get
            Return Source.CreationTime
        End Get
    End Property

    ReadOnly Property Length() As Long
        Get
            ' Folders report a length of 0 and not the total size of their contents.
            If TypeOf Source Is DirectoryInfo Then
                Return 0
            Else
                Return Source.Length
            End If
        End Get
    End Property

    ReadOnly Property Directory() As Boolean
        Get
            Return TypeOf Source Is DirectoryInfo
        End Get
    End Property

    ''' <summary>
    ''' Shared across all items and case-insensitive, so ".TXT" and ".txt" share one registry lookup
    ''' for the life of the process.
    ''' </summary>
    Shared TypeNames As New Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase)
    ReadOnly Property TypeName() As String
        Get
            ' Names without an extension have no type name and are not cached.
            If Extension = String.Empty Then Return String.Empty

            Dim Ret As String
            If TypeNames.TryGetValue(Extension, Ret) Then Return Ret

            ' The extension key's default value names a class key, and that key's default value is
            ' the description shown to users. A missing key or value at either step leaves Ret as
            ' Nothing.
            Dim FileType As RegistryKey = Registry.ClassesRoot.OpenSubKey(Extension)
            If Not FileType Is Nothing Then
                Dim Path As String = CStr(FileType.GetValue(""))
                FileType.Close()
                If Not Path Is Nothing Then
                    FileType = Registry.ClassesRoot.OpenSubKey(Path)
                    If Not FileType Is Nothing Then Ret = CStr(FileType.GetValue("")) : FileType.Close()
                End If
            End If
            If Ret Is Nothing Then
                ' Fallback drops the dot and upper-cases the rest, so ".log" with no registry
                ' entry becomes "LOG".
                Ret = Extension.Substring(1).ToUpper()
            End If
            ' Reached only after a cache miss, so the key is not already present.
            TypeNames.Add(Extension, Ret)
            Return Ret
        End Get
    End Property

End Class

''' <summary>
''' Reads the whole listing inside the constructor and holds it as a fixed list of FileItem objects.
''' </summary>
Public Class FileList
    Public Delegate Sub ProgressEventHandler(ByVal sender As FileList, ByVal Progress As Single)
    Event Progress As ProgressEventHandler


    Dim Items As New List(Of FileItem)

    Sub New(ByVal Directory As String)
        Me.New(Directory, False)
    End Sub

    Sub New(ByVal Directory As String, ByVal Recursive As Boolean)
        ' Each folder adds its subfolders before its files.
        Fill(Directory)
        Dim I As Integer
        If Recursive Then
            ' Items.Count is checked again on every pass, so subfolders appended by Fill are
            ' reached in turn, giving a breadth-first walk of the whole tree.
            While I < Items.Count
                If Items(I).Directory Then
                    Fill(Me(I).FullName)
                End If
                I += 1
            End While
        End If
    End Sub
    Dim Canceled As Boolean

    ''' <summary>
    ''' Makes every later Fill call stop at its next check, leaving the list partly filled.
    ''' </summary>
    Sub Cancel()
        Canceled = True
    End Sub

    Private Sub Fill(ByVal Directory As String)
        ' An unreadable folder ends this Fill early without raising an error, and the walk goes on
        ' with the remaining folders.
        On Error Resume Next
        If Canceled Then Exit Sub
        Dim DI As New DirectoryInfo(Directory)
        For Each SDI As DirectoryInfo In DI.GetDirectories()
            If Canceled Then Exit Sub
            Items.Add(New FileItem(SDI))
        Next
        For Each FI As FileInfo In DI.GetFiles()
            If Canceled Then Exit Sub
            Items.Add(New FileItem(FI))
        Next
    End Sub

    Default ReadOnly Property Item(ByVal Index As Integer) As FileItem
        Get
            Return Items(Index)
        End Get
    End Property
    ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Function GetEnumerator() As Collections.IEnumerator
        Return Items.GetEnumerator
    End Function

End Class
