Imports System.Threading

''' <summary>
''' Opens up to Maximum connections to one server at the same time (logging in when a user name
''' is given), counts those the server accepts, closes them all and tells the count through
''' Completed on the thread that created the test.
''' </summary>
Public Class ConnectTest

    Public Class EventArgs
        Inherits System.EventArgs

        Public Count As Integer

        Public Sub New(ByVal Count As Integer)
            Me.Count = Count
        End Sub
    End Class

    Public Event Completed(ByVal sender As ConnectTest, ByVal e As ConnectTest.EventArgs)

    Private Context As SynchronizationContext = SynchronizationContext.Current
    Private Connections As New List(Of Nntp)
    Private Pending As Integer
    Private Accepted As Integer

    Public Sub New(ByVal Host As String, ByVal Port As Integer, ByVal Username As String, ByVal Password As String, ByVal Maximum As Integer)
        Pending = Maximum
        For i As Integer = 1 To Maximum
            Dim connection As New Nntp
            Connections.Add(connection)
            ThreadPool.QueueUserWorkItem(Sub(o) Test(connection, Host, Port, Username, Password))
        Next
    End Sub

    Private Sub Test(ByVal Connection As Nntp, ByVal Host As String, ByVal Port As Integer, ByVal Username As String, ByVal Password As String)
        Select Case Connection.DoConnect(Host, Port, Username, Password)
            Case Nntp.Results.Posting, Nntp.Results.NoPosting
                Interlocked.Increment(Accepted)
        End Select
        ' The connections stay open until the last one has its answer, so the server sees them
        ' all at once.
        If Interlocked.Decrement(Pending) > 0 Then Exit Sub
        For Each item As Nntp In Connections
            If item.State <> Nntp.States.Disconnected Then item.DoQuit()
        Next
        Dim e As New ConnectTest.EventArgs(Accepted)
        If Context Is Nothing Then
            RaiseEvent Completed(Me, e)
        Else
            Context.Post(Sub(o) RaiseEvent Completed(Me, e), Nothing)
        End If
    End Sub

End Class
