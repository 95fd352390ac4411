Option Compare Text

''' <summary>
''' Shows itself when created and counts the items handed to Next. A Count of 0 means the number
''' is not known beforehand. With a drive given, the free room on it is shown too.
''' </summary>
Public Class ProgressForm

    Private Total As Integer
    Private Index As Integer
    Private Drive As String
    Private _Cancelled As Boolean

    Public Sub New(ByVal Title As String, ByVal Count As Integer, Optional ByVal Drive As Char = Nothing)
        InitializeComponent()
        Text = Title
        Total = Count
        If Count > 0 Then
            Pgb.Maximum = Count
        Else
            Pgb.Style = ProgressBarStyle.Marquee
        End If
        ' A drive letter stands for its root; any other first character of a path (such as "/")
        ' for the root of that path.
        If Drive <> Nothing Then Me.Drive = If(Char.IsLetter(Drive), Drive & ":\", CStr(Drive))
        labFree.Visible = Me.Drive IsNot Nothing
        Show()
        Refresh()
    End Sub

    ''' <summary>
    ''' Shows the next item. False once the user has cancelled.
    ''' </summary>
    Public Function [Next](ByVal Text As String) As Boolean
        Index += 1
        labItem.Text = Text
        If Total > 0 Then
            Pgb.Value = Math.Min(Index, Total)
            labCount.Text = String.Format(Translate("{0} of {1}"), Count(Index), Count(Total))
        Else
            labCount.Text = Count(Index)
        End If
        If Drive IsNot Nothing Then
            Dim Available As Long = Files.FreeSpace(Drive)
            If Available >= 0 Then labFree.Text = String.Format(Translate("{0} free"), Strings.Size(Available))
        End If
        Application.DoEvents()
        Return Not _Cancelled
    End Function

    Public Sub CloseAndDispose()
        Close()
        Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _Cancelled = True
        btnCancel.Enabled = False
    End Sub

End Class
