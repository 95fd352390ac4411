' Holds the NZB items in memory, keyed by title, and persists them to the "nzb" data file. Load
' rebuilds the dictionary from a count followed by that many records, each read by the NzbItem
' reader constructor, and Save writes the same layout back through NzbItem.Write. Add, Remove and
' Flush set Modified, and Save writes nothing unless it is set. Trash only queues titles, and they
' stay in the list until Flush removes them.
Imports Garviza.Nzb

Public Class NzbList
#Region " Fields "
Private Items As New Dictionary(Of String, NzbItem)(5)
Private TrashItems As New List(Of String)
Public Modified As Boolean
#End Region

#Region " Methods "
Public Sub Load()
Items.Clear()
' The file holds an item count, then that many item records.
Dim fr As New Common.FileReader(DB.Datafile("nzb"))
If fr.Readable Then
  Try
  For d As Integer = 1 To fr.ReadInteger
    Dim NewItem As New NzbItem(Me, fr)
    ' An unfinished item (Progress below 1) is kept regardless of age when KeepUnreadArticles is
    ' on; every other item is dropped once its date has expired.
    If Setting.Database.KeepUnreadArticles AndAlso NewItem.Progress < 1 Then
    Else
      If DB.Expired(NewItem.Date) Then Continue For
    End If
    ' A duplicate title throws here, and the catch then empties the whole list.
    Items.Add(NewItem.Title, NewItem)
  Next
  Catch
  DB.NotifyError(fr)
  ' A read failure keeps nothing, so the list is never left half loaded.
  Items.Clear()
  End Try
  fr.Close()
End If
Modified = False
End Sub

Public Sub Save()
If Not Modified Then Return
Dim fw As New Common.FileWriter(DB.Datafile("nzb"))
' If the file cannot be written, Modified stays set, so a later Save tries again.
If fw.Writeable Then
  fw.Write(Items.Count)
  For Each Item As NzbItem In Items.Values
    Item.Write(fw)
  Next
  fw.Close()
  Modified = False
End If
End Sub

Public Function Add(ByVal Title As String, ByVal File As File) As NzbItem
Dim NewItem As New NzbItem(Me, Title, File)

If NewItem.Files.Count = 0 Then
MessageForm.Open("The NZB file could not be loaded!", "Cancel", MessageForm.Images.Warning, Nothing)
Return Nothing
End If

' The key is the title the new item holds, not the Title argument.
If Items.ContainsKey(NewItem.Title) Then
MessageForm.Open("The NZB item does already exist!", "Cancel", MessageForm.Images.Warning, Nothing)
Return Nothing
End If

Items.Add(NewItem.Title, NewItem)
Modified = True
Return NewItem
End Function

Public Sub Remove(ByVal Title As String)
If Not Items.ContainsKey(Title) Then Return
Items.Remove(Title)
Modified = True
End Sub

Public Sub Trash(ByVal Title As String)
' The title is only recorded; it stays in Items until Flush.
TrashItems.Add(Title)
End Sub

Public Sub Flush()
If TrashItems.Count <= 0 Then Return
For Each Title As String In TrashItems
  If Items.ContainsKey(Title) Then Items.Remove(Title)
Next
TrashItems.Clear()
' Modified is set even when none of the trashed titles were still present.
Modified = True
End Sub
#End Region

#Region " Properties "
Public ReadOnly Property Count() As Integer
Get
Return Items.Count
End Get
End Property

Public ReadOnly Property Size() As Long
Get
' Estimates the stored size by summing text lengths plus 20 per file. Example: a 10-character
' title with one file (name 5, poster 8, subject 12, one 15-character newsgroup, two 30-character
' segments) gives 10 + 20 + 5 + 8 + 12 + 15 + 60 = 130.
Dim Capacity As Long
For Each NzbItem As NzbItem In Items.Values
  Capacity += NzbItem.Title.Length
  For Each File As NzbItem.File In NzbItem.Files
    Capacity += 20
    ' The file name may be Nothing and then adds nothing.
    If File.Name IsNot Nothing Then Capacity += File.Name.Length
    Capacity += File.Poster.Length
    Capacity += File.Subject.Length
    For Each newsgroup As String In File.Newsgroups
      Capacity += newsgroup.Length
    Next
    For Each segment As String In File.Segments
      Capacity += segment.Length
    Next
  Next
Next
Return Capacity
End Get
End Property

Default Public ReadOnly Property Item(ByVal Title As String) As NzbItem
Get
Dim Found As NzbItem = Nothing
' An unknown title returns Nothing instead of throwing.
Items.TryGetValue(Title, Found)
Return Found
End Get
End Property

Public ReadOnly Property ActiveCount() As Integer
Get
Dim counter As Integer
For Each NzbItem As NzbItem In Items.Values
  If NzbItem.Busy Then counter += 1
Next
Return counter
End Get
End Property
#End Region

#Region " Interface "
Public Overridable Function GetEnumerator() As IEnumerator
Return Items.Values.GetEnumerator
End Function

#End Region
End Class
