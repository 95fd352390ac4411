' Holds one account record (name, credentials, download total, interval, timestamps, retry period,
' remark and priority) that belongs to an AccountList. One constructor makes a new entry with
' defaults and marks the owning list modified. The other rebuilds an entry from a FileReader, and
' Write emits the same fields in the same order, so the two must change together. Every property
' setter flags the parent list as modified, while Name is fixed at construction. IsFailed reports
' whether the last failure still lies within the retry window.
Option Compare Text

Imports System
Imports System.Windows.Forms
Imports Garviza.Common

Public Class AccountItem 'DB

    '==============================================================================
    Private Parent As AccountList
    '==============================================================================
#Region " Private Variables "

    Private _Name As String
    Private _Username, _Password As String
    Private _Downloaded As Long
    Private _Interval As Intervals
    Private _Reset, _Used, _Failed As Date
    ''' <summary>
    ''' Number of seconds after a failure during which IsFailed stays true. New entries default to
    ''' 60.
    ''' </summary>
    Private _Retry As Int16
    Private _Remark As String
    Private _Priority As Priorities

#End Region

    Sub New(ByVal Parent As AccountList, ByVal Name As String)
        Me.Parent = Parent
        _Name = Name
        _Retry = 60
        _Priority = Priorities.Normal

        Parent.Modified = True
    End Sub

    ''' <summary>
    ''' Unlike the other constructor, loading leaves Parent.Modified untouched. The read order must
    ''' match Write field for field, and Interval and Priority come back from single bytes.
    ''' </summary>
    Sub New(ByVal Parent As AccountList, ByVal fr As FileReader)
        Me.Parent = Parent
        _Name = fr.ReadString()
        _Username = fr.ReadString()
        _Password = fr.ReadString()
        _Downloaded = fr.ReadLong()
        _Interval = fr.ReadByte
        _Reset = fr.ReadDate()
        _Used = fr.ReadDate()
        _Failed = fr.ReadDate()
        _Retry = fr.ReadShort()
        _Remark = fr.ReadString()
        _Priority = fr.ReadByte
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Public Property Username() As String
        Get
            Return _Username
        End Get
        Set(ByVal Value As String)
            _Username = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal Value As String)
            _Password = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Downloaded() As Long
        Get
            Return _Downloaded
        End Get
        Set(ByVal Value As Long)
            _Downloaded = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Interval() As Intervals
        Get
            Return _Interval
        End Get
        Set(ByVal Value As Intervals)
            _Interval = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Reset() As Date
        Get
            Return _Reset
        End Get
        Set(ByVal Value As Date)
            _Reset = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Used() As Date
        Get
            Return _Used
        End Get
        Set(ByVal Value As Date)
            _Used = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Failed() As Date
        Get
            Return _Failed
        End Get
        Set(ByVal Value As Date)
            _Failed = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Retry() As Int16
        Get
            Return _Retry
        End Get
        Set(ByVal Value As Int16)
            _Retry = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Remark() As String
        Get
            Return _Remark
        End Get
        Set(ByVal Value As String)
            _Remark = Value
            Parent.Modified = True
        End Set
    End Property

    Public Property Priority() As Priorities
        Get
            Return _Priority
        End Get
        Set(ByVal Value As Priorities)
            _Priority = Value
            Parent.Modified = True
        End Set
    End Property

    Public Function IsFailed() As Boolean
        ' Date.MinValue stands for no recorded failure, so such accounts are never reported as
        ' failed.
        If _Failed > Date.MinValue Then
            ' With Retry 60, a failure 30 seconds ago is later than now minus 60 seconds and gives
            ' True. A failure 90 seconds ago gives False.
            Return _Failed > Now.AddSeconds(-_Retry)
        End If
        Return False
    End Function

    Sub Write(ByVal fw As FileWriter)
        fw.Write(_Name)
        fw.Write(_Username)
        fw.Write(_Password)
        fw.Write(_Downloaded)
        ' The enums are narrowed to one byte to match the ReadByte calls in the loading
        ' constructor, so their values must fit in 0 to 255.
        fw.Write(CType(_Interval, Byte))
        fw.Write(_Reset)
        fw.Write(_Used)
        fw.Write(_Failed)
        fw.Write(_Retry)
        fw.Write(_Remark)
        fw.Write(CType(_Priority, Byte))
    End Sub

End Class
