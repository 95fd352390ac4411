''' <summary>
''' The newsgroups as taken on each server, keyed by id, kept in the data file "servergroup".
''' Ids are never given twice, because article sources keep them after a servergroup is gone.
''' </summary>
Public Class ServergroupList
#Region " Fields "
    Private Items As New Dictionary(Of Integer, ServergroupItem)
    Private TrashItems As New List(Of Integer)
    Private Counter As Integer
    Public Modified As Boolean
#End Region

#Region " Methods "
    ''' <summary>
    ''' The file holds the id counter, then the item count and the items.
    ''' </summary>
    Public Sub Load()
        Items.Clear()
        TrashItems.Clear()
        Counter = 0
        Dim fr As New Common.FileReader(DB.Datafile("servergroup"))
        If fr.Readable Then
            Try
                Counter = fr.ReadInteger
                For d As Integer = 1 To fr.ReadInteger
                    Dim NewItem As New ServergroupItem(Me, fr)
                    Items.Add(NewItem.Id, NewItem)
                Next
            Catch
                DB.NotifyError(fr)
                Items.Clear()
            End Try
            fr.Close()
        End If
        For Each Id As Integer In Items.Keys
            If Id > Counter Then Counter = Id
        Next
        Modified = False
    End Sub

    Public Sub Save()
        If Not Modified Then Return
        Dim fw As New Common.FileWriter(DB.Datafile("servergroup"))
        If fw.Writeable Then
            fw.Write(Counter)
            fw.Write(Items.Count)
            For Each Item As ServergroupItem In Items.Values
                Item.Write(fw)
            Next
            fw.Close()
            Modified = False
        End If
    End Sub

    Public Function Add(ByVal Server As String, ByVal Newsgroup As String) As ServergroupItem
        Counter += 1
        Dim NewItem As New ServergroupItem(Me, Counter)
        NewItem.Server = Server
        NewItem.Newsgroup = Newsgroup
        NewItem.Priority = Common.Priorities.Normal
        Items.Add(NewItem.Id, NewItem)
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

    Default Public ReadOnly Property Item(ByVal Id As Integer) As ServergroupItem
        Get
            Dim Found As ServergroupItem = Nothing
            Items.TryGetValue(Id, Found)
            Return Found
        End Get
    End Property
#End Region

#Region " Interface "
    Public Function GetEnumerator() As Dictionary(Of Integer, ServergroupItem).ValueCollection.Enumerator
        Return Items.Values.GetEnumerator
    End Function
#End Region
End Class
