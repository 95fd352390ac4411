''' <summary>
''' The news servers, keyed by host name (case ignored), kept in the data file "server".
''' </summary>
Public Class ServerList
#Region " Fields "
    ''' <summary>
    ''' Keys ignore case, so Add, Remove and Item treat "News.Host" and "news.host" as one server.
    ''' </summary>
    Private Items As New Dictionary(Of String, ServerItem)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Remove sets this flag, but Add does not. Load clears it, and Save writes only when it is
    ''' set.
    ''' </summary>
    Public Modified As Boolean
#End Region

#Region " Methods "
    Public Sub Load()
        Items.Clear()
        Dim fr As New Common.FileReader(DB.Datafile("server"))
        If fr.Readable Then
            Try
                ' The file holds the item count followed by the items. ReadInteger is read once,
                ' as the loop bound.
                For d As Integer = 1 To fr.ReadInteger
                    Dim NewItem As New ServerItem(Me, fr)
                    Items.Add(NewItem.Host, NewItem)
                Next
            Catch
                ' Any read failure, including a duplicate host that makes Items.Add throw,
                ' discards all items rather than keeping part of the list.
                DB.NotifyError(fr)
                Items.Clear()
            End Try
            fr.Close()
        End If
        Modified = False
    End Sub

    Public Sub Save()
        If Not Modified Then Return
        Dim fw As New Common.FileWriter(DB.Datafile("server"))
        ' If the file cannot be written, Modified stays True, so a later Save tries again.
        If fw.Writeable Then
            fw.Write(Items.Count)
            For Each Item As ServerItem In Items.Values
                Item.Write(fw)
            Next
            fw.Close()
            Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the listed server when the host is already there.
    ''' </summary>
    Public Function Add(ByVal Host As String) As ServerItem
        ' An existing host is returned as it is; no second entry is made.
        If Items.ContainsKey(Host) Then Return Items(Host)
        Dim NewItem As New ServerItem(Me, Host)
        Items.Add(Host, NewItem)
        Return NewItem
    End Function

    Public Sub Remove(ByVal Host As String)
        If Items.Remove(Host) Then Modified = True
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Host As String) As ServerItem
        Get
            Dim Found As ServerItem = Nothing
            ' A Nothing host returns Nothing instead of reaching TryGetValue, which would throw.
            If Host IsNot Nothing Then Items.TryGetValue(Host, Found)
            Return Found
        End Get
    End Property

    ''' <summary>
    ''' Highest priority first, then by host name.
    ''' </summary>
    Public ReadOnly Property Sorted() As List(Of ServerItem)
        Get
            Dim Result As New List(Of ServerItem)(Items.Values)
            ' b is compared to a, so higher priorities come first. Example: High comes before
            ' Normal, and within one priority hosts sort by name, ignoring case.
            Result.Sort(Function(a, b) If(a.Priority <> b.Priority, b.Priority.CompareTo(a.Priority), String.Compare(a.Host, b.Host, True)))
            Return Result
        End Get
    End Property
#End Region

#Region " Interface "
    ''' <summary>
    ''' Lets For Each run over a ServerList and yield ServerItem values directly.
    ''' </summary>
    Public Function GetEnumerator() As Dictionary(Of String, ServerItem).ValueCollection.Enumerator
        Return Items.Values.GetEnumerator
    End Function
#End Region
End Class
