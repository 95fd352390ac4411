' Two persisted records are defined here: a newsgroup-on-server entry with an article range and a
' download pointer, and a server entry with connection settings, traffic counters and failure
' timing. Each item keeps a reference to its owning list and sets that list's Modified flag
' whenever a property setter or the creating constructor changes it. The constructors that take a
' FileReader fill fields directly, so loading does not flag the list. In each class, Write and the
' reading constructor handle the same fields in the same sequence, so a field added or moved in
' one must be matched in the other.
Imports Garviza.Common, System.Threading

Public Class ServergroupItem
    Private Parent As ServergroupList
    Private _Id As Integer
    Private _Newsgroup As String
    Private _Path As String
    Private _Priority As Common.Priorities
    Private _Server As String
    Private _Updated As DateTime
    Private _First As Integer
    Private _Last As Integer
    ''' <summary>
    ''' Splits the article range: numbers First to Pointer-1 count as local and Pointer to Last as
    ''' remote, which is what Local and Remote compute.
    ''' </summary>
    Private _Pointer As Integer

    ''' <summary>
    ''' A new group starts with First = 1, Pointer = 1 and Last = 0, so Remote gives 0 - 1 + 1 = 0
    ''' and Local gives 1 - 1 = 0 until Last is set.
    ''' </summary>
    Public Sub New(ByVal Parent As ServergroupList, ByVal Id As Integer)
        Me.Parent = Parent
        _Id = Id
        _First = 1
        _Pointer = 1
        Parent.Modified = True
    End Sub

    ''' <summary>
    ''' Reads the fields in the order Write stores them. The fields are set directly, so loading
    ''' neither flags the list nor moves Pointer.
    ''' </summary>
    Public Sub New(ByVal Parent As ServergroupList, ByVal fr As Common.FileReader)
        Me.Parent = Parent
        _Id = fr.ReadInteger()
        _Newsgroup = fr.ReadString()
        _Path = fr.ReadString()
        _Priority = fr.ReadByte()
        _Server = fr.ReadString()
        _Updated = fr.ReadDate()
        _First = fr.ReadInteger()
        _Last = fr.ReadInteger()
        _Pointer = fr.ReadInteger()
    End Sub

    ''' <summary>
    ''' Removal is handed to the owning list by Id; the item's own fields are left as they are.
    ''' </summary>
    Public Sub Trash()
        Parent.Trash(_Id)
    End Sub

    Public ReadOnly Property Id() As Integer
        Get
            Return _Id
        End Get
    End Property

    Public Property Newsgroup() As String
        Get
            Return _Newsgroup
        End Get
        Set(ByVal value As String)
            _Newsgroup = value : Parent.Modified = True
        End Set
    End Property

    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = value : Parent.Modified = True
        End Set
    End Property

    Public Property Priority() As Common.Priorities
        Get
            Return _Priority
        End Get
        Set(ByVal value As Common.Priorities)
            _Priority = value : Parent.Modified = True
        End Set
    End Property

    Public Property Server() As String
        Get
            Return _Server
        End Get
        Set(ByVal value As String)
            _Server = value : Parent.Modified = True
        End Set
    End Property

    Public Property Updated() As DateTime
        Get
            Return _Updated
        End Get
        Set(ByVal value As DateTime)
            _Updated = value : Parent.Modified = True
        End Set
    End Property

    Public Property First() As Integer
        Get
            Return _First
        End Get
        Set(ByVal value As Integer)
            ' Pointer is checked again after each bound changes. For example, with Pointer = 4,
            ' raising First to 6 makes Pointer < First, so Pointer jumps to 6. Setting Last to 2
            ' makes Pointer > Last + 1, so Pointer falls back to First.
            _First = value
            ValidatePointer()
            Parent.Modified = True
        End Set
    End Property

    Public Property Last() As Integer
        Get
            Return _Last
        End Get
        Set(ByVal value As Integer)
            _Last = value
            ValidatePointer()
            Parent.Modified = True
        End Set
    End Property

    Public Property Pointer() As Integer
        Get
            Return _Pointer
        End Get
        Set(ByVal value As Integer)
            ' A value outside First..Last+1 is not rejected but replaced by First. With First = 1
            ' and Last = 10, setting 12 stores 1, while setting 11 is kept and means nothing
            ' remote is left.
            _Pointer = value
            ValidatePointer()
            Parent.Modified = True
        End Set
    End Property

    ''' <summary>
    ''' Counts the articles from Pointer through Last inclusive. With Last = 10 and Pointer = 4,
    ''' this is 10 - 4 + 1 = 7. At Pointer = Last + 1 it is 0.
    ''' </summary>
    Public Function Remote() As Integer
        Return _Last - _Pointer + 1
    End Function

    ''' <summary>
    ''' Counts the articles from First up to but not including Pointer. With First = 1 and Pointer =
    ''' 4, this is 3.
    ''' </summary>
    Public Function Local() As Integer
        Return _Pointer - _First
    End Function

    Private Sub ValidatePointer()
        'ensure that Pointer is between First (when there are no local posts yet) and (Last+1) (when there are no remote posts left to download)
        If _Pointer < _First Or _Pointer > _Last + 1 Then _Pointer = _First
    End Sub

    ''' <summary>
    ''' Priority is written as a single byte through CByte, and the reading constructor reads it
    ''' back with ReadByte. The enum therefore round-trips only while its values fit in a byte.
    ''' </summary>
    Public Sub Write(ByVal fw As Common.FileWriter)
        fw.Write(_Id)
        fw.Write(_Newsgroup)
        fw.Write(_Path)
        fw.Write(CByte(_Priority))
        fw.Write(_Server)
        fw.Write(_Updated)
        fw.Write(_First)
        fw.Write(_Last)
        fw.Write(_Pointer)
    End Sub
End Class

Public Class ServerItem

    Private Parent As ServerList
    Private _Host As String
    Private _Port As Integer
    Private _Updated As DateTime
    Private _Message As String
    Private _Connections As Byte
    Private _Sent As Long
    Private _Received As Long
    Private _Bps As Integer
    Private _Used As DateTime
    Private _Tries As Byte
    Private _Failed As DateTime
    ''' <summary>
    ''' Number of seconds after a failure during which IsFailed keeps reporting the server as
    ''' failed.
    ''' </summary>
    Private _Retry As Int16
    Private _Accounts As String()
    Private _Remark As String
    Private _Priority As Common.Priorities

    Public Sub New(ByVal Parent As ServerList, ByVal Host As String)
        ' New servers get an empty Accounts array rather than Nothing, a 60-second Retry window
        ' and Normal priority. Port is left at 0 and Failed at its default value, so IsFailed is
        ' False at first.
        Me.Parent = Parent : _Host = Host : _Accounts = New String() {} : _Retry = 60 : _Priority = Common.Priorities.Normal : Parent.Modified = True
    End Sub

    ''' <summary>
    ''' Reads the fields in exactly the order Write stores them. Fields are set directly, so loading
    ''' leaves the list's Modified flag unchanged.
    ''' </summary>
    Public Sub New(ByVal Parent As ServerList, ByVal fr As Common.FileReader)
        Me.Parent = Parent
        _Host = fr.ReadString()
        _Port = fr.ReadInteger()
        _Updated = fr.ReadDate()
        _Message = fr.ReadString()
        _Connections = fr.ReadByte()
        _Sent = fr.ReadLong()
        _Received = fr.ReadLong()
        _Bps = fr.ReadInteger()
        _Used = fr.ReadDate()
        _Tries = fr.ReadByte()
        _Failed = fr.ReadDate()
        _Retry = fr.ReadShort()
        _Accounts = fr.ReadStringArray()
        _Remark = fr.ReadString()
        _Priority = fr.ReadByte()
    End Sub

    Public ReadOnly Property Host() As String
        Get
            Return _Host
        End Get
    End Property

    Public Property Port() As Integer
        Get
            Return _Port
        End Get
        Set(ByVal value As Integer)
            _Port = value : Parent.Modified = True
        End Set
    End Property

    Public Property Updated() As DateTime
        Get
            Return _Updated
        End Get
        Set(ByVal value As DateTime)
            _Updated = value : Parent.Modified = True
        End Set
    End Property

    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)
            _Message = value : Parent.Modified = True
        End Set
    End Property

    Public Property Connections() As Byte
        Get
            Return _Connections
        End Get
        Set(ByVal value As Byte)
            _Connections = value : Parent.Modified = True
        End Set
    End Property

    Public Property Sent() As Long
        Get
            Return _Sent
        End Get
        Set(ByVal value As Long)
            _Sent = value : Parent.Modified = True
        End Set
    End Property

    Public Property Received() As Long
        Get
            Return _Received
        End Get
        Set(ByVal value As Long)
            _Received = value : Parent.Modified = True
        End Set
    End Property

    Public Property Bps() As Integer
        Get
            Return _Bps
        End Get
        Set(ByVal value As Integer)
            _Bps = value : Parent.Modified = True
        End Set
    End Property

    Public Property Used() As DateTime
        Get
            Return _Used
        End Get
        Set(ByVal value As DateTime)
            _Used = value : Parent.Modified = True
        End Set
    End Property

    Public Property Tries() As Byte
        Get
            Return _Tries
        End Get
        Set(ByVal value As Byte)
            _Tries = value : Parent.Modified = True
        End Set
    End Property

    Public Property Failed() As DateTime
        Get
            Return _Failed
        End Get
        Set(ByVal value As DateTime)
            _Failed = value : Parent.Modified = True
        End Set
    End Property

    Public Property Retry() As Int16
        Get
            Return _Retry
        End Get
        Set(ByVal value As Int16)
            _Retry = value : Parent.Modified = True
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored array itself, so changing its elements does not flag the list.
    ''' Only assigning an array through the setter marks the list modified.
    ''' </summary>
    Public Property Accounts() As String()
        Get
            Return _Accounts
        End Get
        Set(ByVal value As String())
            _Accounts = value : Parent.Modified = True
        End Set
    End Property

    Public Property Remark() As String
        Get
            Return _Remark
        End Get
        Set(ByVal value As String)
            _Remark = value : Parent.Modified = True
        End Set
    End Property

    Public Property Priority() As Common.Priorities
        Get
            Return _Priority
        End Get
        Set(ByVal value As Common.Priorities)
            _Priority = value : Parent.Modified = True
        End Set
    End Property

    ''' <summary>
    ''' A Failed value at or below Nothing (DateTime.MinValue, the never-set value) means not
    ''' failed. Otherwise the server counts as failed only while Failed is later than Now minus
    ''' Retry seconds. With Retry = 60, a failure 30 seconds ago gives True and one 90 seconds ago
    ''' gives False.
    ''' </summary>
    Public Function IsFailed() As Boolean
        If _Failed <= Nothing OrElse _Failed <= Now.AddSeconds(-_Retry) Then Return False Else Return True
    End Function

    ''' <summary>
    ''' Accounts is written as one array value, matching ReadStringArray in the reading constructor.
    ''' Priority is narrowed to a byte, matching the ReadByte that loads it.
    ''' </summary>
    Public Sub Write(ByVal fw As Common.FileWriter)
        fw.Write(_Host)
        fw.Write(_Port)
        fw.Write(_Updated)
        fw.Write(_Message)
        fw.Write(_Connections)
        fw.Write(_Sent)
        fw.Write(_Received)
        fw.Write(_Bps)
        fw.Write(_Used)
        fw.Write(_Tries)
        fw.Write(_Failed)
        fw.Write(_Retry)
        fw.Write(_Accounts)
        fw.Write(_Remark)
        fw.Write(CByte(_Priority))
    End Sub

End Class
