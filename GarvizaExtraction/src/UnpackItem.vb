Option Compare Text
Option Strict On
Option Explicit On
''' <summary>The basic unit of unpacking. This represents one file, including all repair and extractable files</summary>
Public Class UnpackItem
    ''' <summary>Specifies the results of unpacking</summary>
    Public Enum Results
        ''' <summary>
        ''' Stays None until Unpack ends the item.
        ''' </summary>
        None
        NothingFound
        Checked
        Repaired 'Repaired and then rescanned, works
        BlocksNeeded
        Extracted
        Corrupted
        Password
    End Enum
    Sub New(ByVal Path As String, ByVal Basename As String)
        _Path = Path : _Basename = Basename
    End Sub
    'Private Variables
    Private _Path As String
    Private _Basename As String
    Private _RepairName As String, _RepairSize As Long
    Friend _RepairBlocks As Integer
    Friend _RepairOutput As String
    Private _ExtractName As String, _ExtractSize As Long
    Friend _Result As Results = Results.None
    'Temp variables (only used during initialization)
    Private SmallestRepair As Long
    ''' <summary>Adds a file which is part of the UnpackItem</summary>
    ''' <param name="fi">File object to add</param>
    Friend Sub Add(ByVal fi As IO.FileInfo)
        If Common.IsRepair(fi.Extension) Then
            'Smalled repair file?
            If _RepairName = String.Empty OrElse SmallestRepair > fi.Length Then
                _RepairName = fi.FullName
                SmallestRepair = fi.Length
            End If
            'Add sizes
            _RepairSize += fi.Length
        ElseIf Common.IsExtract(fi.Extension) Then
            ' Only a first part becomes ExtractName, and a later first part replaces an earlier
            ' one. The size still counts every part.
            If IsArchiveStartFile(fi) Then
                _ExtractName = fi.FullName
            End If
            'Add size (without auto extract EXE)
            _ExtractSize += fi.Length
        End If
    End Sub
    ''' <summary>Recheck if there is now an archive we can extract</summary>
    Friend Sub Rescan()
        'Redo scan to check for extract items
        Dim d As New IO.DirectoryInfo(_Path)
        ' Rescan does not clear ExtractName or the sizes. The last matching file in listing order
        ' wins.
        For Each fi As IO.FileInfo In d.GetFiles
            If Common.IsExtract(fi.Extension) AndAlso _
                        Common.Basename(fi.Name) = Me.Basename AndAlso _
                        IsArchiveStartFile(fi) Then
                _ExtractName = fi.FullName
            End If
        Next
    End Sub
    Public ReadOnly Property Path() As String
        Get
            Return _Path
        End Get
    End Property
    Public ReadOnly Property Basename() As String
        Get
            Return _Basename
        End Get
    End Property
    Public ReadOnly Property RepairName() As String
        Get
            Return _RepairName
        End Get
    End Property
    Public ReadOnly Property RepairSize() As Long
        Get
            Return _RepairSize
        End Get
    End Property
    Public ReadOnly Property RepairBlocks() As Integer
        Get
            Return _RepairBlocks
        End Get
    End Property
    Public ReadOnly Property RepairOutput() As String
        Get
            Return _RepairOutput
        End Get
    End Property
    Public ReadOnly Property ExtractName() As String
        Get
            Return _ExtractName
        End Get
    End Property
    Public ReadOnly Property ExtractSize() As Long
        Get
            Return _ExtractSize
        End Get
    End Property
    ''' <summary>Retrieves the UnpackItem status (similar to Unpack)</summary>
    Public ReadOnly Property Result() As Results
        Get
            Return _Result
        End Get
    End Property

    Private Function IsArchiveStartFile(ByVal fi As IO.FileInfo) As Boolean
        ' Under Option Compare Text this Select Case ignores case, so ".RAR" also matches.
        Select Case fi.Extension
            Case ".rar", ".zip", ".7z", ".001"
                ' For "set.part01.rar" the text after ".part" is "01.rar" and Val gives 1, so it
                ' is a start file. "set.part02.rar" gives 2. A name without ".part" counts as a
                ' start file.
                Dim Part As Integer = fi.Name.LastIndexOf(".part", StringComparison.OrdinalIgnoreCase)
                If Part <> -1 AndAlso Val(fi.Name.Substring(Part + 5)) <> 1 Then Return False
            Case Else : Return False
        End Select

        Return True
    End Function
End Class
