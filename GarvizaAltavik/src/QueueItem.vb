' A single download queue entry that belongs to a QueueList. Every setter sets the parent's
' Modified flag, so any edit is saved the next time the list is written. The second constructor
' reads fields in the same order that Write writes them, so the two must be changed together.
Imports Common = Garviza.Common
Public Class QueueItem
#Region " Fields "
Private Parent As QueueList
Private _Id As Integer
Private _Subject As String
Private _Size As Long
Private _Issue As Date
Private _Source As Source
Private _Priority As Common.Priorities
Private _Path As String
Private _Order As Integer
Private _Result As Nntp.Results
#End Region

#Region " Constructor "
Public Sub New(ByVal Parent As QueueList, ByVal Id As Integer, ByVal Subject As String, ByVal Size As Long, ByVal Issue As Date, ByVal Source As Source, ByVal Priority As Common.Priorities, ByVal Path As String)
Me.Parent = Parent
Me._Id = Id
Me._Subject = Subject
Me._Size = Size
Me._Issue = Issue
Me._Source = Source
Me._Priority = Priority
Me._Path = Path
' Each new item takes the next value of the parent's counter, so if Counter is 7 the item gets
' Order 8. Items are numbered in the order they were created.
Parent.Counter += 1
Me._Order = Parent.Counter
Parent.Modified = True
End Sub

Public Sub New(ByVal Parent As QueueList, ByVal fr As Common.FileReader)
Me.Parent = Parent
' These reads must match the order of Write, field by field.
Me._Id = fr.ReadInteger
Me._Subject = fr.ReadString
Me._Size = fr.ReadLong
Me._Issue = fr.ReadDate
Me._Source = New Source(fr.ReadIntegerArray)
' Priority is stored as one byte and Result as a short, matching the casts in Write.
Me._Priority = fr.ReadByte
Me._Path = fr.ReadString
' The saved Order is restored as it was, and the parent's Counter is not touched here.
Me._Order = fr.ReadInteger
Me._Result = fr.ReadShort
End Sub
#End Region

#Region " Methods "
Public Sub Trash()
' The entry is removed through its parent by Id.
Parent.Trash(Id)
End Sub
#End Region

#Region " Properties "
Public ReadOnly Property Id() As Integer
Get
Return _Id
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

Public ReadOnly Property Order() As Integer
Get
Return _Order
End Get
End Property

Public Property Subject() As String
Get
Return _Subject
End Get
Set(ByVal Value As String)
_Subject = Value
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

Public Property Priority() As Common.Priorities
Get
Return _Priority
End Get
Set(ByVal Value As Common.Priorities)
_Priority = Value
Parent.Modified = True
End Set
End Property

Public Property Path() As String
Get
Return _Path
End Get
Set(ByVal Value As String)
_Path = Value
Parent.Modified = True
End Set
End Property

Public Property Result() As Nntp.Results
Get
Return _Result
End Get
Set(ByVal Value As Nntp.Results)
_Result = Value
Parent.Modified = True
End Set
End Property

Public Sub Write(ByVal fw As Common.FileWriter)
fw.Write(_Id)
fw.Write(_Subject)
fw.Write(_Size)
fw.Write(_Issue)
fw.Write(_Source.ToArray)
fw.Write(CByte(_Priority))
fw.Write(_Path)
fw.Write(_Order)
fw.Write(CShort(_Result))
End Sub
#End Region
End Class
