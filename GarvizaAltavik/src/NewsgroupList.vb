''' <summary>
''' The newsgroups the servers list, keyed by name (case ignored), kept in the data file
''' "newsgroup". The items have no parent, so only the list's own changes flag it.
''' </summary>
Public Class NewsgroupList
#Region " Fields "
    Private Items As New Dictionary(Of String, NewsgroupItem)(StringComparer.OrdinalIgnoreCase)
    Public Modified As Boolean
#End Region

#Region " Methods "
    Public Sub Load()
        Items.Clear()
        Dim fr As New Common.FileReader(DB.Datafile("newsgroup"))
        If fr.Readable Then
            Try
                For d As Integer = 1 To fr.ReadInteger
                    Dim NewItem As New NewsgroupItem(fr)
                    Items.Add(NewItem.Name, NewItem)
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
        Dim fw As New Common.FileWriter(DB.Datafile("newsgroup"))
        If fw.Writeable Then
            fw.Write(Items.Count)
            For Each Item As NewsgroupItem In Items.Values
                Item.Write(fw)
            Next
            fw.Close()
            Modified = False
        End If
    End Sub

    ''' <summary>
    ''' A group already listed only takes the new article count and keeps its Created date.
    ''' </summary>
    Public Function Add(ByVal Item As NewsgroupItem) As NewsgroupItem
        Dim Found As NewsgroupItem = Nothing
        If Items.TryGetValue(Item.Name, Found) Then
            If Found.Count <> Item.Count Then Found.Count = Item.Count : Modified = True
            Return Found
        End If
        Items.Add(Item.Name, Item)
        Modified = True
        Return Item
    End Function

    Public Sub Remove(ByVal Name As String)
        If Items.Remove(Name) Then Modified = True
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Name As String) As NewsgroupItem
        Get
            Dim Found As NewsgroupItem = Nothing
            If Name IsNot Nothing Then Items.TryGetValue(Name, Found)
            Return Found
        End Get
    End Property

    ''' <summary>
    ''' The newsgroups taken on at least one server (DB.Servergroup), each once, sorted by name.
    ''' </summary>
    Public ReadOnly Property Subscribed() As String()
        Get
            Dim Names As New SortedDictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each Servergroup As ServergroupItem In DB.Servergroup
                If Servergroup.Newsgroup IsNot Nothing Then Names(Servergroup.Newsgroup) = Servergroup.Newsgroup
            Next
            Return New List(Of String)(Names.Values).ToArray
        End Get
    End Property
#End Region

#Region " Interface "
    Public Function GetEnumerator() As Dictionary(Of String, NewsgroupItem).ValueCollection.Enumerator
        Return Items.Values.GetEnumerator
    End Function
#End Region
End Class
