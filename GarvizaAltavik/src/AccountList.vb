''' <summary>
''' The accounts (user name and password) the servers use, keyed by name (case ignored), kept in
''' the data file "account".
''' </summary>
Public Class AccountList
#Region " Fields "
    ''' <summary>
    ''' Keys ignore case, so two names differing only in case cannot both be listed.
    ''' </summary>
    Private Items As New Dictionary(Of String, AccountItem)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Save writes only while this is True. Load and a successful Save clear it.
    ''' </summary>
    Public Modified As Boolean
#End Region

#Region " Methods "
    Public Sub Load()
        Items.Clear()
        Dim fr As New Common.FileReader(DB.Datafile("account"))
        If fr.Readable Then
            Try
                ' The count stored first in the file bounds the loop. Each item then reads its own
                ' fields.
                For d As Integer = 1 To fr.ReadInteger
                    Dim NewItem As New AccountItem(Me, fr)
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
        Dim fw As New Common.FileWriter(DB.Datafile("account"))
        ' If the file can't be written, Modified stays True and the next Save tries again.
        If fw.Writeable Then
            fw.Write(Items.Count)
            For Each Item As AccountItem In Items.Values
                Item.Write(fw)
            Next
            fw.Close()
            Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the listed account when the name is already there.
    ''' </summary>
    Public Function Add(ByVal Name As String) As AccountItem
        If Items.ContainsKey(Name) Then Return Items(Name)
        Dim NewItem As New AccountItem(Me, Name)
        Items.Add(Name, NewItem)
        Return NewItem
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

    Default Public ReadOnly Property Item(ByVal Name As String) As AccountItem
        Get
            Dim Found As AccountItem = Nothing
            ' A Nothing name returns Nothing instead of raising the dictionary's null-key
            ' exception.
            If Name IsNot Nothing Then Items.TryGetValue(Name, Found)
            Return Found
        End Get
    End Property
#End Region

#Region " Interface "
    ''' <summary>
    ''' Lets For Each run over the accounts themselves rather than key/value pairs.
    ''' </summary>
    Public Function GetEnumerator() As Dictionary(Of String, AccountItem).ValueCollection.Enumerator
        Return Items.Values.GetEnumerator
    End Function
#End Region
End Class
