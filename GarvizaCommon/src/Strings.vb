Option Compare Binary

''' <summary>
''' Reversible encoding of small texts that a program keeps in its own registry values.
''' </summary>
Friend Module Strings

    ''' <summary>
    ''' Each UTF-8 byte is mixed with the key and the previous output byte, and the result is
    ''' written as hexadecimal, so it can be stored as a registry string.
    ''' </summary>
    Public Function Encrypt(ByVal Text As String, ByVal Key As String) As String
        Dim Data As Byte() = System.Text.Encoding.UTF8.GetBytes(Text)
        Dim K As Byte() = KeyBytes(Key)
        Dim Result As New System.Text.StringBuilder(Data.Length * 2)
        Dim Last As Byte = CByte(K.Length And &HFF)
        For i As Integer = 0 To Data.Length - 1
            Dim B As Byte = CByte((CInt(Data(i) Xor K(i Mod K.Length)) + Last) And &HFF)
            Result.Append(B.ToString("X2"))
            Last = B
        Next
        Return Result.ToString
    End Function

    ''' <summary>
    ''' Reverses Encrypt. Text that is no output of Encrypt gives an empty string.
    ''' </summary>
    Public Function Decrypt(ByVal Text As String, ByVal Key As String) As String
        If Text.Length Mod 2 <> 0 Then Return ""
        Dim K As Byte() = KeyBytes(Key)
        Dim Data(Text.Length \ 2 - 1) As Byte
        Dim Last As Byte = CByte(K.Length And &HFF)
        For i As Integer = 0 To Data.Length - 1
            Dim B As Byte
            If Not Byte.TryParse(Text.Substring(i * 2, 2), Globalization.NumberStyles.HexNumber, Nothing, B) Then Return ""
            Data(i) = CByte(((CInt(B) - Last + 256) And &HFF) Xor K(i Mod K.Length))
            Last = B
        Next
        Return System.Text.Encoding.UTF8.GetString(Data)
    End Function

    Private Function KeyBytes(ByVal Key As String) As Byte()
        If String.IsNullOrEmpty(Key) Then Key = " "
        Return System.Text.Encoding.UTF8.GetBytes(Key)
    End Function

End Module
