''' <summary>
''' The articles of one newsgroup, keyed by id, kept in the data file named after the newsgroup.
''' A list made without a newsgroup (the search results) is never saved. Expired articles are
''' dropped when the file is loaded, unread ones kept when Setting.Database.KeepUnreadArticles.
''' </summary>
Public Class ArticleList
#Region " Fields "
    Private Items As New Dictionary(Of Integer, ArticleItem)
    Private TrashItems As New List(Of Integer)
    Private _Newsgroup As String
    Public Modified As Boolean

    ''' <summary>
    ''' Where search results come from: Setting.Main.Search.Source is 0 (Keyword) for the local
    ''' articles, higher values name a web provider.
    ''' </summary>
    Public Enum Sources
        Keyword = 0
    End Enum
#End Region

#Region " Constructor "
    Public Sub New()
    End Sub

    Public Sub New(ByVal Newsgroup As String)
        _Newsgroup = Newsgroup
    End Sub
#End Region

#Region " Methods "
    Public Sub Load()
        Items.Clear()
        TrashItems.Clear()
        Modified = False
        If _Newsgroup Is Nothing Then Return
        Dim fr As New Common.FileReader(DB.Datafile(_Newsgroup))
        If fr.Readable Then
            Try
                For d As Integer = 1 To fr.ReadInteger
                    Dim NewItem As New ArticleItem(Me, fr)
                    If DB.Expired(NewItem.Issue) AndAlso Not (Setting.Database.KeepUnreadArticles AndAlso Not NewItem.Read) Then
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
        If Not Modified OrElse _Newsgroup Is Nothing Then Return
        Dim fw As New Common.FileWriter(DB.Datafile(_Newsgroup))
        If fw.Writeable Then
            fw.Write(Items.Count)
            For Each Item As ArticleItem In Items.Values
                Item.Write(fw)
            Next
            fw.Close()
            Modified = False
        End If
    End Sub

    ''' <summary>
    ''' An id already listed is replaced by the new article.
    ''' </summary>
    Public Function Add(ByVal Id As Integer, ByVal Subject As String, ByVal Size As Long, ByVal Issue As Date, ByVal Name As String, ByVal Email As String, ByVal Parts As Integer) As ArticleItem
        Dim NewItem As New ArticleItem(Me, Id, Subject, Size, Issue, Name, Email, Parts)
        Items(Id) = NewItem
        Modified = True
        Return NewItem
    End Function

    Public Sub Clear()
        Items.Clear()
        TrashItems.Clear()
        Modified = True
    End Sub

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
    Public ReadOnly Property Newsgroup() As String
        Get
            Return _Newsgroup
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Id As Integer) As ArticleItem
        Get
            Dim Found As ArticleItem = Nothing
            Items.TryGetValue(Id, Found)
            Return Found
        End Get
    End Property
#End Region

#Region " Interface "
    Public Function GetEnumerator() As Dictionary(Of Integer, ArticleItem).ValueCollection.Enumerator
        Return Items.Values.GetEnumerator
    End Function
#End Region
End Class

''' <summary>
''' One article (or all parts of a multi-part posting) of a newsgroup. Read, Highlite and Source
''' flag the list as modified; Search holds what a search found and is not saved.
''' </summary>
Public Class ArticleItem
#Region " Fields "
    Private Parent As ArticleList
    Private _Id As Integer
    Private _Subject As Subject
    Private _Size As Long
    Private _Issue As Date
    Private _Name As String
    Private _Email As String
    Private _Parts As Integer
    Private _Read As Boolean
    Private _Highlite As Boolean
    Private _Source As New Source(New Integer() {})
    Private _Search As SearchData
#End Region

#Region " Constructor "
    Public Sub New(ByVal Parent As ArticleList, ByVal Id As Integer, ByVal Subject As String, ByVal Size As Long, ByVal Issue As Date, ByVal Name As String, ByVal Email As String, ByVal Parts As Integer)
        Me.Parent = Parent
        _Id = Id
        _Subject = New Subject(Subject)
        _Size = Size
        _Issue = Issue
        _Name = Name
        _Email = Email
        _Parts = Parts
    End Sub

    ''' <summary>
    ''' Reads the fields in the order Write stores them.
    ''' </summary>
    Public Sub New(ByVal Parent As ArticleList, ByVal fr As Common.FileReader)
        Me.Parent = Parent
        _Id = fr.ReadInteger
        _Subject = New Subject(fr)
        _Size = fr.ReadLong
        _Issue = fr.ReadDate
        _Name = fr.ReadString
        _Email = fr.ReadString
        _Parts = fr.ReadInteger
        _Read = fr.ReadBoolean
        _Highlite = fr.ReadBoolean
        _Source = New Source(fr.ReadIntegerArray)
    End Sub
#End Region

#Region " Methods "
    Public Sub Trash()
        Parent.Trash(_Id)
    End Sub

    Public Sub Write(ByVal fw As Common.FileWriter)
        fw.Write(_Id)
        fw.Write(_Subject.Text)
        fw.Write(_Size)
        fw.Write(_Issue)
        fw.Write(_Name)
        fw.Write(_Email)
        fw.Write(_Parts)
        fw.Write(_Read)
        fw.Write(_Highlite)
        fw.Write(_Source.ToArray)
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Id() As Integer
        Get
            Return _Id
        End Get
    End Property

    Public ReadOnly Property Subject() As Subject
        Get
            Return _Subject
        End Get
    End Property

    Public ReadOnly Property Size() As Long
        Get
            Return _Size
        End Get
    End Property

    Public ReadOnly Property Issue() As Date
        Get
            Return _Issue
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property Email() As String
        Get
            Return _Email
        End Get
    End Property

    Public ReadOnly Property Parts() As Integer
        Get
            Return _Parts
        End Get
    End Property

    Public Property Read() As Boolean
        Get
            Return _Read
        End Get
        Set(ByVal Value As Boolean)
            _Read = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Highlite() As Boolean
        Get
            Return _Highlite
        End Get
        Set(ByVal Value As Boolean)
            _Highlite = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Source() As Source
        Get
            Return _Source
        End Get
        Set(ByVal Value As Source)
            _Source = Value
            Parent.Modified = True
        End Set
    End Property

    Public ReadOnly Property Search() As SearchData
        Get
            If _Search Is Nothing Then _Search = New SearchData
            Return _Search
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The newsgroups a search found the article in, and the web result it came from.
    ''' </summary>
    Public Class SearchData
        Public Newsgroups As New List(Of String)
        Public Result As Garviza.Nzb.Result
    End Class
End Class

''' <summary>
''' Where an article can be fetched: a flat list of sources, four numbers each: the part of a
''' multi-part post (the service slot), the server, the servergroup id (stored negated) and the article number
''' in that servergroup. A multi-part article has one source per part and servergroup. First and
''' Next walk the sources.
''' </summary>
Public Class Source
    Private Items As Integer()
    Private Position As Integer

    Public Sub New(ByVal Items As Integer())
        Me.Items = Items
    End Sub

    Public Function ToArray() As Integer()
        Return Items
    End Function

    Public Sub First()
        Position = 0
    End Sub

    ''' <summary>
    ''' Gives the next source and returns True, or returns False after the last one.
    ''' </summary>
    Public Function [Next](ByRef Service As Integer, ByRef Server As Integer, ByRef Servergroup As Integer, ByRef Article As Integer) As Boolean
        If Position + 4 > Items.Length Then Return False
        Service = Items(Position)
        Server = Items(Position + 1)
        Servergroup = -Items(Position + 2)
        Article = Items(Position + 3)
        Position += 4
        Return True
    End Function
End Class

''' <summary>
''' The article lists of the newsgroups in use (DB.Articles). Open loads a newsgroup's list, or
''' returns it when it is open already; Close saves it once every Open has been closed.
''' </summary>
Public Class ArticleLists
    Private Items As New Dictionary(Of String, ArticleList)(StringComparer.OrdinalIgnoreCase)
    Private Users As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Public Function Open(ByVal Newsgroup As String) As ArticleList
        Dim List As ArticleList = Nothing
        If Items.TryGetValue(Newsgroup, List) Then
            Users(Newsgroup) += 1
        Else
            List = New ArticleList(Newsgroup)
            List.Load()
            Items.Add(Newsgroup, List)
            Users.Add(Newsgroup, 1)
        End If
        Return List
    End Function

    Public Sub Close(ByVal Newsgroup As String)
        Dim List As ArticleList = Nothing
        If Newsgroup Is Nothing OrElse Not Items.TryGetValue(Newsgroup, List) Then Return
        Users(Newsgroup) -= 1
        If Users(Newsgroup) > 0 Then Return
        List.Save()
        Items.Remove(Newsgroup)
        Users.Remove(Newsgroup)
    End Sub

    Public Sub Save()
        For Each List As ArticleList In Items.Values
            List.Save()
        Next
    End Sub

    Public Sub Flush()
        For Each List As ArticleList In Items.Values
            List.Flush()
        Next
    End Sub
End Class
