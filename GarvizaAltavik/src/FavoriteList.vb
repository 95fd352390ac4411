' Keeps saved search settings (criteria, source, result count, age, newsgroup, author, size mode
' and size) in the "favorites" data file. FavoriteItem reads and writes its eight fields in one
' fixed order. FavoriteList loads the count-prefixed file into a list, and Save writes it back
' only after Add or Remove set Modified. Under Option Compare Text, matching on Criteria ignores
' case.
Option Compare Text

Public Class FavoriteItem
  Public Criteria As String
  Public Source As String
  Public Results As Integer
  Public Age As Integer
  Public Newsgroup As String
  Public Author As String
  Public SizeMode As Integer
  Public Size As Integer

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Reads the fields in the order Write stores them, so the two must change together.
  ''' </summary>
  Public Sub New(ByVal fr As Common.FileReader)
    Criteria = fr.ReadString
    Source = fr.ReadString
    Results = fr.ReadInteger
    Age = fr.ReadInteger
    Newsgroup = fr.ReadString
    Author = fr.ReadString
    SizeMode = fr.ReadInteger
    Size = fr.ReadInteger
  End Sub

  Public Sub Write(ByVal fw As Common.FileWriter)
    fw.Write(Criteria)
    fw.Write(Source)
    fw.Write(Results)
    fw.Write(Age)
    fw.Write(Newsgroup)
    fw.Write(Author)
    fw.Write(SizeMode)
    fw.Write(Size)
  End Sub
End Class

Public Class FavoriteList
  Private Items As New List(Of FavoriteItem)
  Private Modified As Boolean

#Region "Public"
  Public Sub New()
  End Sub

  Public Sub Load()
    Items.Clear()
    Dim fr As New Common.FileReader(DB.Datafile("favorites"))

    If fr.Readable Then
      Try
        Dim j As Integer

        ' The file starts with the item count. A failed read reports the file through
        ' DB.NotifyError and leaves the list empty.
        For j = 1 To fr.ReadInteger
          Items.Add(New FavoriteItem(fr))
        Next
      Catch
        DB.NotifyError(fr)
        Items.Clear()
      End Try
      Modified = False
    End If

    fr.Close()
  End Sub

  Public Sub Save()
    If Not Modified Then Exit Sub

    Dim fw As New Common.FileWriter(DB.Datafile("favorites"))
    If Not fw.Writeable Then Exit Sub

    fw.Write(Items.Count)
    For Each Item As FavoriteItem In Items
      Item.Write(fw)
    Next

    fw.Close()
    Modified = False
  End Sub

  Public Sub Add(ByVal value As FavoriteItem)
    Items.Add(value)

    Modified = True
  End Sub

  Public Sub Remove(ByVal Criteria As String)
    ' Only the first match is removed. Exit For right after Items.Remove stops the loop before it
    ' goes on over the changed list. Modified is set even when nothing matched.
    For Each Item As FavoriteItem In Items
      If Item.Criteria = Criteria Then
        Items.Remove(Item)
        Exit For
      End If
    Next

    Modified = True
  End Sub

  Public ReadOnly Property Count() As Integer
    Get
      Return Items.Count
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal Criteria As String) As FavoriteItem
    Get
      For Each Fav As FavoriteItem In Items
        ' The first item whose Criteria matches, ignoring case, is returned. Nothing is returned
        ' when none matches.
        If Fav.Criteria = Criteria Then Return Fav
      Next
      Return Nothing
    End Get
  End Property

  Public Function GetEnumerator() As List(Of FavoriteItem).Enumerator
    Return Items.GetEnumerator
  End Function
#End Region
End Class
