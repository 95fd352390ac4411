Imports System 
Imports System.Collections

''' <summary>
''' Wraps a private ArrayList and exposes ICollection plus a few list-like members, without
''' implementing IList.
''' </summary>
Public Class CollectionBase
    Implements ICollection
    Implements IEnumerable
    ' A private Arraylist Object to hold the collected objects
    Dim _itemArray As ArrayList

    ' Constructors
    ' --------------
    ' Default Initializes the ArrayList object
    Sub New()
        _itemArray = New ArrayList()
    End Sub

    ' Initializes the Arraylist with an initial Capacity
    Sub New(ByVal Capacity As Integer)
        ' Capacity only pre-sizes the storage, and Count still starts at zero.
        _itemArray = New ArrayList(Capacity)
    End Sub

    ' Takes a Generic IList object for Initialization of the Base Collection
    Sub New(ByVal Col As IList(Of Object))
        _itemArray = New ArrayList
        Dim Item As Object
        ' Items are copied in enumeration order, so later changes to Col do not show up in this
        ' collection.
        For Each Item In Col
            _itemArray.Add(Item)
        Next
    End Sub

    ' ICollection Method Implementations
    Public Sub CopyTo(ByVal arr As Array, ByVal index As Integer) Implements ICollection.CopyTo
        _itemArray.CopyTo(arr, index)
    End Sub

    Sub CopyToArray(ByVal arr() As Object)
        ' Copies from index 0, so arr must hold at least Count items.
        _itemArray.CopyTo(arr)
    End Sub

    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            Return _itemArray.Count()
        End Get
    End Property

    ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            Return _itemArray.SyncRoot
        End Get
    End Property

    ' IEnumerable Method Implementations
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _itemArray.GetEnumerator()
    End Function

    ' IList like method implementations (these
    ' are not true Ilist implementations)
    Public Function Contains(ByVal value As Object) As Boolean
        Dim cont As Object
        For Each cont In _itemArray
            ' The match is by value (Equals), so a 5 added before is found.
            If Object.Equals(cont, value) Then
                Return True
            End If
        Next
        Return False
    End Function

    Sub Clear()
        _itemArray.Clear()
    End Sub

    Public ReadOnly Property IsFixedSize() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Sub Add(ByVal item As Object)
        _itemArray.Add(item)
    End Sub
End Class
