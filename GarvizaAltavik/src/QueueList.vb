''' <summary>
''' The download queue of articles, keyed by article id, kept in the data file "queue". Items
''' whose article has expired on the servers are dropped when the file is loaded.
''' </summary>
Public Class QueueList
#Region " Fields "
    Private Items As New Dictionary(Of Integer, QueueItem)
    Private TrashItems As New List(Of Integer)
    ''' <summary>
    ''' The Order of the newest item.
    ''' </summary>
    Public Counter As Integer
    Public Modified As Boolean
#End Region

#Region " Methods "
    Public Sub Load()
        Items.Clear()
        TrashItems.Clear()
        Counter = 0
        Modified = False
        Dim fr As New Common.FileReader(DB.Datafile("queue"))
        If fr.Readable Then
            Try
                For d As Integer = 1 To fr.ReadInteger
                    Dim NewItem As New QueueItem(Me, fr)
                    If NewItem.Order > Counter Then Counter = NewItem.Order
                    If DB.Expired(NewItem.Issue) Then
                        Modified = True
                    Else
                        Items.Add(NewItem.Id, NewItem)
                    End If
                Next
            Catch
                DB.NotifyError(fr)
                Items.Clear()
            End Try
            fr.Close()
        End If
    End Sub

    Public Sub Save()
        If Not Modified Then Return
        Dim fw As New Common.FileWriter(DB.Datafile("queue"))
        If fw.Writeable Then
            fw.Write(Items.Count)
            For Each Item As QueueItem In Items.Values
                Item.Write(fw)
            Next
            fw.Close()
            Modified = False
        End If
    End Sub

    ''' <summary>
    ''' An article queued again replaces its old entry and goes to the end of the queue.
    ''' </summary>
    Public Function Add(ByVal Id As Integer, ByVal Subject As String, ByVal Size As Long, ByVal Issue As Date, ByVal Source As Source, ByVal Priority As Common.Priorities, ByVal Path As String) As QueueItem
        Dim NewItem As New QueueItem(Me, Id, Subject, Size, Issue, Source, Priority, Path)
        Items(Id) = NewItem
        Return NewItem
    End Function

    ''' <summary>
    ''' This only records the id. The item stays listed until Flush, so Trash can be called while
    ''' enumerating the list.
    ''' </summary>
    Public Sub Trash(ByVal Id As Integer)
        TrashItems.Add(Id)
    End Sub

    Public Sub Flush()
        If TrashItems.Count <= 0 Then Return
        For Each Id As Integer In TrashItems
            Items.Remove(Id)
        Next
        TrashItems.Clear()
        Modified = True
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Id As Integer) As QueueItem
        Get
            Dim Found As QueueItem = Nothing
            Items.TryGetValue(Id, Found)
            Return Found
        End Get
    End Property
#End Region

#Region " Interface "
    ''' <summary>
    ''' The items in queue order.
    ''' </summary>
    Public Function GetEnumerator() As List(Of QueueItem).Enumerator
        Dim Ordered As New List(Of QueueItem)(Items.Values)
        Ordered.Sort(Function(a, b) a.Order.CompareTo(b.Order))
        Return Ordered.GetEnumerator
    End Function
#End Region
End Class
