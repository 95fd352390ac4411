' Tracks which numbered files of a series exist and where they are stored. A LibraryItem holds a
' filename pattern whose question marks stand for digits, plus PathItems keyed by volume and name;
' each PathItem holds IndexItems, each covering a run of consecutive indexes. Add and Remove find
' or create the matching PathItem and pass the index down, where runs are extended, merged or
' split. The FileReader constructors and the Write methods use the same field order, so they must
' change together. Text comparison also makes the = test in Remove ignore case.
Option Compare Text

Public Class LibraryItem
  Private _Basename As String
  Private _Pathes As New List(Of PathItem)(1)

  Public Sub New(ByVal Basename As String)
    _Basename = Basename
  End Sub

  ''' <summary>
  ''' Reads the base name, then a path count and that many PathItems, in the order Write produces.
  ''' </summary>
  Public Sub New(ByVal fr As Common.FileReader)
    _Basename = fr.ReadString
    Dim Count As Integer = fr.ReadInteger
    For i As Integer = 1 To Count
      _Pathes.Add(New PathItem(fr))
    Next
  End Sub

  Public ReadOnly Property Basename() As String
    Get
      Return _Basename
    End Get
  End Property

  Public ReadOnly Property Pathes() As List(Of PathItem)
    Get
      Return _Pathes
    End Get
  End Property

  ''' <summary>
  ''' Volume and name are matched ignoring case, and a new PathItem is appended when none matches.
  ''' Returns False only when the index is already recorded for that path.
  ''' </summary>
  Public Function Add(ByVal Volume As String, ByVal Name As String, ByVal Index As Short) As Boolean
    Dim Item As PathItem
    For Each Item In _Pathes
      If String.Compare(Item.Volume, Volume, True) = 0 AndAlso String.Compare(Item.Name, Name, True) = 0 Then Return Item.Add(Index)
    Next
    Item = New PathItem(Volume, Name)
    _Pathes.Add(Item)
    Return Item.Add(Index)
  End Function

  Public Function Remove(ByVal Volume As String, ByVal Name As String, ByVal Index As Short) As Boolean
    For Each Item As PathItem In _Pathes
      If Item.Volume = Volume AndAlso Item.Name = Name Then
        Remove = Item.Remove(Index)
        ' A path left with no indexes is dropped. The function exits right after, so the loop does
        ' not continue over the changed list. If no path matches, the result stays False.
        If Item.Indexes.Count = 0 Then _Pathes.Remove(Item)
        Exit Function
      End If
    Next
  End Function

  ''' <summary>
  ''' Fills the question marks from right to left with the decimal digits of Index, lowest digit
  ''' first. For example, img??.png with 7 gives img07.png. Digits beyond the number of marks are
  ''' dropped, and a pattern without marks comes back unchanged.
  ''' </summary>
  Public Function GetFilenameOf(ByVal Index As Integer) As String
    GetFilenameOf = _Basename
    Dim i As Integer
    Do
      i = GetFilenameOf.LastIndexOf("?")
      If i < 0 Then Exit Do

      ' Mid assignment is 1-based, hence i + 1; it overwrites one character in place.
      Mid(GetFilenameOf, i + 1) = Chr(Asc("0"c) + Index Mod 10)
      Index \= 10
    Loop
  End Function

  Public Sub Write(ByVal fw As Common.FileWriter)
    fw.Write(_Basename)
    fw.Write(_Pathes.Count)
    For Each Item As PathItem In _Pathes
      Item.Write(fw)
    Next
  End Sub

  Public Class PathItem
    Private _Volume As String      ' Ort der Lagerung, z.B. Name der Zip-Datei
    Private _Name As String
    Private _Indexes As New List(Of IndexItem)(1)

    Public Sub New(ByVal Volume As String, ByVal Name As String)
      _Volume = Volume
      _Name = Name
    End Sub

    Public Sub New(ByVal fr As Common.FileReader)
      _Volume = fr.ReadString
      _Name = fr.ReadString
      Dim Count As Integer = fr.ReadInteger
      For i As Integer = 1 To Count
        _Indexes.Add(New IndexItem(fr))
      Next
    End Sub

    Public ReadOnly Property Volume() As String
      Get
        Return _Volume
      End Get
    End Property

    Public ReadOnly Property Name() As String
      Get
        Return _Name
      End Get
    End Property

    Public ReadOnly Property Indexes() As List(Of IndexItem)
      Get
        Return _Indexes
      End Get
    End Property

    ''' <summary>
    ''' Runs are checked in list order. An index inside a run is rejected, and one just past either
    ''' end grows that run. Example: with runs 3-5 and 7-8, adding 6 equals Start + Count of the
    ''' first run, which grows to 3-6. The run starting at 7 is then absorbed, leaving 3-8.
    ''' </summary>
    Public Function Add(ByVal Index As Short) As Boolean
      For Each p As IndexItem In _Indexes
        Dim i As Short
        Select Case Index
          Case p.Start To CShort(p.Start + p.Count - 1)
            Return False  ' Bereits vorhanden
          Case p.Start + p.Count
            p.Count += 1S
            i = p.Start + p.Count
            For Each q As IndexItem In _Indexes
              If q.Start = i Then
                p.Count += q.Count
                _Indexes.Remove(q)
                Exit For
              End If
            Next
            Return True
          ' Growing backwards can make the run touch one that ends right before the new start;
          ' that run is merged in the same way.
          Case p.Start - 1
            p.Start -= 1S
            p.Count += 1S
            For Each q As IndexItem In _Indexes
              If q.Start + q.Count = p.Start Then
                p.Start = q.Start
                p.Count += q.Count
                _Indexes.Remove(q)
                Exit For
              End If
            Next
            Return True
        End Select
      Next

      ' The index is next to no run, so a new single-index run is appended; the list is not kept
      ' sorted.
      Dim NewItem As New IndexItem(Index)
      NewItem.Count = 1
      _Indexes.Add(NewItem)
      Return True
    End Function

    ''' <summary>
    ''' Removing an end index shrinks the run, or deletes it when the run held only that index. An
    ''' interior index splits the run: from 10-14, removing 12 keeps 10-11 and appends a run with
    ''' Start 13 and Count 5 - 2 - 1 = 2. Returns False when no run contains the index.
    ''' </summary>
    Public Function Remove(ByVal Index As Short) As Boolean
      For Each Item As IndexItem In _Indexes
        Dim j As IndexItem
        Select Case Index
          Case Item.Start
            If Item.Count = 1 Then
              _Indexes.Remove(Item)
            Else
              Item.Start += 1S
              Item.Count -= 1S
            End If
            Return True
          Case CShort(Item.Start + Item.Count - 1)
            If Item.Count = 1 Then
              _Indexes.Remove(Item)
            Else
              Item.Count -= 1S
            End If
            Return True
          Case Item.Start + 1 To CShort(Item.Start + Item.Count - 2)
            j = New IndexItem(CShort(Index + 1))
            j.Count = CShort(Item.Count - (Index - Item.Start) - 1)
            _Indexes.Add(j)
            Item.Count = Index - Item.Start
            Return True
        End Select
      Next
    End Function

    Public Sub Write(ByVal fw As Common.FileWriter)
      fw.Write(_Volume)
      fw.Write(Name)
      fw.Write(_Indexes.Count)
      For Each Item As IndexItem In _Indexes
        Item.Write(fw)
      Next
    End Sub

    Public Class IndexItem
      Private _Start As Short
      Private _Count As Short

      ''' <summary>
      ''' Count starts at zero, and callers set it afterwards.
      ''' </summary>
      Public Sub New(ByVal Start As Short)
        _Start = Start
      End Sub

      Public Sub New(ByVal fr As Common.FileReader)
        _Start = fr.ReadShort
        _Count = fr.ReadShort
      End Sub

      Public Property Start() As Short
        Get
          Return _Start
        End Get
        Set(ByVal value As Short)
          _Start = value
        End Set
      End Property

      Public Property Count() As Short
        Get
          Return _Count
        End Get
        Set(ByVal value As Short)
          _Count = value
        End Set
      End Property

      Public Sub Write(ByVal fw As Common.FileWriter)
        fw.Write(_Start)
        fw.Write(_Count)
      End Sub
    End Class
  End Class
End Class
