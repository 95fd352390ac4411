''' <summary>
''' CRC-32 (IEEE 802.3, as in zip and png). The values are saved to disk, so they must not change
''' between runs.
''' </summary>
Public Class Crc

    Private Shared Table As UInteger() = MakeTable()

    Private Shared Function MakeTable() As UInteger()
        Dim t(255) As UInteger
        For n As UInteger = 0 To 255
            Dim c As UInteger = n
            For k As Integer = 0 To 7
                If (c And 1UI) <> 0 Then c = &HEDB88320UI Xor (c >> 1) Else c = c >> 1
            Next
            t(CInt(n)) = c
        Next
        Return t
    End Function

    Public Shared Function FromBytes(ByVal Data As Byte()) As Integer
        Dim c As UInteger = &HFFFFFFFFUI
        For Each b As Byte In Data
            c = Table(CInt((c Xor b) And &HFFUI)) Xor (c >> 8)
        Next
        Return BitConverter.ToInt32(BitConverter.GetBytes(c Xor &HFFFFFFFFUI), 0)
    End Function

    ''' <summary>
    ''' CRC-32 of the text's UTF-8 bytes.
    ''' </summary>
    Public Shared Function FromString(ByVal Text As String) As Integer
        Return FromBytes(System.Text.Encoding.UTF8.GetBytes(If(Text, "")))
    End Function

End Class
