' Records which subjects have been handled, keyed by a CRC of the subject text and storing an
' issue date, and persists them to the "searchstates" data file. Setting the indexer adds or
' removes an entry and flags the change, so Save writes only after a change. Load drops expired
' entries.
Imports Garviza.Common

Public Class NzbSearchStates
#Region " Fields "
Private Items As New Dictionary(Of Integer, Date)
Private Modified As Boolean
#End Region

#Region " Properties "
''' <summary>
''' Subjects with the same CRC share one entry.
''' </summary>
Default Public Property Item(ByVal Subject As String, ByVal Issue As Date) As Boolean
Get
Dim key As Integer = Crc.FromString(Subject)
Return Items.ContainsKey(key)
End Get
Set(ByVal Value As Boolean)
Dim key As Integer = Crc.FromString(Subject)
If Value Then
  ' Setting True on a subject that is already present keeps the first issue date.
  If Not Items.ContainsKey(key) Then
  Items.Add(key, Issue)
  Modified = True
  End If
Else
  If Items.ContainsKey(key) Then
  Items.Remove(key)
  Modified = True
  End If
End If
End Set
End Property
#End Region

#Region " Methods "
Public Sub Load()
Items.Clear()
Modified = False
Dim fr As New FileReader(DB.Datafile("searchstates"))
If fr.Readable Then
  Try
  For d As Integer = 1 To fr.ReadInteger
    Dim ID As Integer = fr.ReadInteger
    Dim Issue As Date = fr.ReadDate
    If DB.Expired(Issue) Then
      ' Marking the dropped entry as a change makes the next Save rewrite the file without it.
      Modified = True
    Else
      Items.Add(ID, Issue)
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
Dim fw As New FileWriter(DB.Datafile("searchstates"))
If fw.Writeable Then
  fw.Write(Items.Count)
  For Each Item As KeyValuePair(Of Integer, Date) In Items
    fw.Write(Item.Key)
    fw.Write(Item.Value)
  Next
  fw.Close()
  Modified = False
End If
End Sub
#End Region
End Class
