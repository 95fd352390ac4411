''' <summary>
''' The index of downloaded and extracted files, kept in the data file "library". Files that differ
''' only in a number, such as the parts of a series, share one LibraryItem: the last run of
''' digits in the name becomes "?" in the Basename and is stored as an index per folder.
''' </summary>
Public Class LibraryList
#Region " Fields "
    Private Items As New Dictionary(Of String, LibraryItem)(StringComparer.OrdinalIgnoreCase)
    Public Modified As Boolean
#End Region

#Region " Methods "
    Public Sub Load()
        Items.Clear()
        Dim fr As New Common.FileReader(DB.Datafile("library"))
        If fr.Readable Then
            Try
                For d As Integer = 1 To fr.ReadInteger
                    Dim NewItem As New LibraryItem(fr)
                    Items.Add(NewItem.Basename, NewItem)
                Next
            Catch
                DB.NotifyError(fr)
                Items.Clear()
            End Try
            fr.Close()
        End If
        Modified = False
    End Sub

    Public Sub Save()
        If Not Modified Then Return
        Dim fw As New Common.FileWriter(DB.Datafile("library"))
        If fw.Writeable Then
            fw.Write(Items.Count)
            For Each Item As LibraryItem In Items.Values
                Item.Write(fw)
            Next
            fw.Close()
            Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Adds a file by its full path, on no named volume. Returns False when it is already listed.
    ''' </summary>
    Public Function Add(ByVal Path As String) As Boolean
        Dim Folder As String = Nothing, Basename As String = Nothing, Index As Short
        Split(Path, Folder, Basename, Index)
        Dim Item As LibraryItem = Nothing
        If Not Items.TryGetValue(Basename, Item) Then
            Item = New LibraryItem(Basename)
            Items.Add(Basename, Item)
        End If
        Add = Item.Add(String.Empty, Folder, Index)
        Modified = True
    End Function

    ''' <summary>
    ''' Removes a file by its full path from the given volume. Returns False when it is not listed.
    ''' </summary>
    Public Function Remove(ByVal Path As String, ByVal Volume As String) As Boolean
        Dim Folder As String = Nothing, Basename As String = Nothing, Index As Short
        Split(Path, Folder, Basename, Index)
        Dim Item As LibraryItem = Nothing
        If Not Items.TryGetValue(Basename, Item) Then Return False
        Remove = Item.Remove(Volume, Folder, Index)
        If Item.Pathes.Count = 0 Then Items.Remove(Basename)
        Modified = True
    End Function

    ''' <summary>
    ''' "D:\Films\Movie.part07.rar" gives the folder "D:\Films", the Basename "Movie.part??.rar" and
    ''' the index 7. A name without digits, or with a number too large for an index, is its own
    ''' Basename with index 0.
    ''' </summary>
    Private Shared Sub Split(ByVal Path As String, ByRef Folder As String, ByRef Basename As String, ByRef Index As Short)
        Dim p As Integer = Path.LastIndexOfAny(New Char() {"\"c, "/"c})
        Folder = Path.Substring(0, Math.Max(p, 0))
        Basename = Path.Substring(p + 1)
        Index = 0
        Dim Last As Integer = Basename.Length - 1
        Do While Last >= 0 AndAlso Not Char.IsDigit(Basename(Last))
            Last -= 1
        Loop
        If Last < 0 Then Return
        Dim First As Integer = Last
        Do While First > 0 AndAlso Char.IsDigit(Basename(First - 1))
            First -= 1
        Loop
        Dim Number As Integer
        If Not Integer.TryParse(Basename.Substring(First, Last - First + 1), Number) OrElse Number > Short.MaxValue Then Return
        Index = CShort(Number)
        Basename = Basename.Substring(0, First) & New String("?"c, Last - First + 1) & Basename.Substring(Last + 1)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' The number of files listed.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            For Each Item As LibraryItem In Items.Values
                For Each Path As LibraryItem.PathItem In Item.Pathes
                    For Each Range As LibraryItem.PathItem.IndexItem In Path.Indexes
                        Count += Range.Count
                    Next
                Next
            Next
        End Get
    End Property
#End Region

#Region " Interface "
    Public Function GetEnumerator() As Dictionary(Of String, LibraryItem).ValueCollection.Enumerator
        Return Items.Values.GetEnumerator
    End Function
#End Region
End Class
