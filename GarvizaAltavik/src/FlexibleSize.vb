''' <summary>
''' Scales a byte count to KB, MB, GB or TB by repeatedly dividing by 1024 with rounding, stopping
''' once the value drops below 5000. For 6,000,000 bytes this gives 5859 KB, then 6 MB with a
''' Divisor of 1048576.
''' </summary>
Public Class FlexibleSize
    Private Shared Units() As String = {
        "KB",
        "MB",
        "GB",
        "TB"
    }
    Private Bytes As Long
    Public ReadOnly Property Value As Long
    Public ReadOnly Property Unit As String
    Public ReadOnly Property Divisor As Long

    Public Sub New(Bytes As Long)
        Dim u As Integer
        Divisor = 1
        For u = 0 To Units.Length - 1
            Bytes += 512
            Bytes \= 1024
            Divisor *= 1024
            Unit = Units(u)
            Value = Bytes
            If Bytes < 5000 Then Exit For
        Next
    End Sub

End Class
