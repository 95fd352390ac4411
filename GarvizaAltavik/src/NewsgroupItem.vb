' Holds a newsgroup's name, count and creation time, taken either from an NNTP list entry or read
' back from a file that Write produced.
Option Compare Text

Public Class NewsgroupItem
    Private _Name As String
    Private _Count As Integer
    Private _Created As DateTime

    Public Sub New(ByVal li As Nntp.ListItem)
        _Name = li.Name
        _Count = li.Count()
        ' Stamped with the local time at construction, not with a value from the server.
        _Created = Now
    End Sub

    ''' <summary>
    ''' Reads the fields in the same order Write stores them: name, count, date.
    ''' </summary>
    Public Sub New(ByVal fr As Common.FileReader)
        _Name = fr.ReadString()
        _Count = fr.ReadInteger()
        _Created = fr.ReadDate()
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Public Property Count() As Integer
        Get
            Return _Count
        End Get
        Set(ByVal value As Integer)
            _Count = value
        End Set
    End Property

    Public ReadOnly Property Created() As DateTime
        Get
            Return _Created
        End Get
    End Property

    Public ReadOnly Property Image() As Image
        Get
            ' Compares calendar dates only, so a group created today shows the new icon until
            ' local midnight.
            If _Created.Date = Today() Then
                Return Icons.NewsgroupNew()
            Else
                Return Icons.Newsgroup()
            End If
        End Get
    End Property

    Public Sub Write(ByVal fw As Common.FileWriter)
        fw.Write(_Name)
        fw.Write(_Count)
        fw.Write(_Created)
    End Sub
End Class
