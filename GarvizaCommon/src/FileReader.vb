' Reads values back from a binary file in the layout FileWriter produces, through a BinaryReader
' over a read-only FileStream opened in the constructor. Strings carry a Boolean presence flag,
' arrays an Int32 element count, dates their Int64 ticks and colours their name. Values must be
' read in the same order and types they were written, since nothing in the stream marks where one
' ends.
Imports System
Imports System.IO
Imports System.Drawing

Public Class FileReader

    Dim Fn As String
    Dim Fs As FileStream
    Dim Br As BinaryReader


    ''' <summary>
    ''' If the file cannot be opened, the exception is swallowed and both streams stay Nothing, so
    ''' Readable returns False and any Read call throws.
    ''' </summary>
    Sub New(ByVal Filename As String)
        Fn = Filename
        Try
            Fs = New FileStream(Filename, FileMode.Open, FileAccess.Read)
            Br = New BinaryReader(Fs)
        Catch
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each field is cleared after closing, so a second call does nothing.
    ''' </summary>
    Sub Close()
        If Br IsNot Nothing Then
            Br.Close()
            Br = Nothing
        End If
        If Fs IsNot Nothing Then
            Fs.Close()
            Fs = Nothing
        End If
    End Sub

    Function ReadBoolean() As Boolean
        Return Br.ReadBoolean()
    End Function

    Function ReadByte() As Byte
        Return Br.ReadByte()
    End Function

    Function ReadShort() As Short
        Return Br.ReadInt16
    End Function

    Function ReadInteger() As Integer
        Return Br.ReadInt32()
    End Function

    Function ReadLong() As Long
        Return Br.ReadInt64()
    End Function

    Function ReadDate() As Date
        Return New Date(Br.ReadInt64())
    End Function

    Function ReadChar() As Char
        Return Br.ReadChar
    End Function

    Function ReadSingle() As Single
        Return Br.ReadSingle()
    End Function

    Function ReadDouble() As Double
        Return Br.ReadDouble()
    End Function

    ''' <summary>
    ''' Only a True flag is followed by a length-prefixed string; False means Nothing was written.
    ''' </summary>
    Function ReadString() As String
        If Br.ReadBoolean Then
            Return Br.ReadString()
        End If
        Return Nothing
    End Function

    Function ReadColor() As Color
        Dim n As String = Br.ReadString(), argb As Integer
        ' A colour without a name is stored as its ARGB value in hexadecimal, e.g. "ff336699".
        If n.Length = 8 AndAlso Integer.TryParse(n, Globalization.NumberStyles.HexNumber, Nothing, argb) Then Return Color.FromArgb(argb)
        Return Color.FromName(n)
    End Function

    Function ReadBooleanArray() As Boolean()
        ' The stored count is reduced by one because VB array bounds are upper indices: a count of
        ' 3 gives Values(2), three elements, and a count of 0 gives an empty array.
        Dim Count As Integer = Br.ReadInt32() - 1
        Dim Values(Count) As Boolean
        For I As Integer = 0 To Count
            Values(I) = Br.ReadBoolean()
        Next
        Return Values
    End Function

    Function ReadByteArray() As Byte()
        Dim Count As Integer = Br.ReadInt32()
        Return Br.ReadBytes(Count)
    End Function

    Function ReadShortArray() As Short()
        Dim Count As Integer = Br.ReadInt32() - 1
        Dim Values(Count) As Short
        For I As Integer = 0 To Count
            Values(I) = Br.ReadInt16()
        Next
        Return Values
    End Function

    Function ReadIntegerArray() As Integer()
        Dim Count As Integer = Br.ReadInt32() - 1
        Dim Values(Count) As Integer
        For I As Integer = 0 To Count
            Values(I) = Br.ReadInt32()
        Next
        Return Values
    End Function

    ''' <summary>
    ''' Each element goes through ReadString, so every entry has its own presence flag and Nothing
    ''' entries come back as Nothing.
    ''' </summary>
    Function ReadStringArray() As String()
        Dim Count As Integer = Br.ReadInt32() - 1
        Dim Values(Count) As String
        For I As Integer = 0 To Count
            Values(I) = ReadString()
        Next
        Return Values
    End Function

    Function ReadRectangle() As Rectangle
        ' Arguments are evaluated left to right, so the four Int32 values map to X, Y, width and
        ' height in the order FileWriter writes them.
        Return New Rectangle(Br.ReadInt32(), Br.ReadInt32(), Br.ReadInt32(), Br.ReadInt32())

    End Function

    ReadOnly Property Filename As String
        Get
            Return Fn
        End Get
    End Property

    ReadOnly Property Readable() As Boolean
        Get
            ' False at end of file or after a failed open, so it can serve as a read-loop
            ' condition.
            If Fs Is Nothing OrElse _
               Fs.Position >= Fs.Length Then
                Return False
            End If
            Return True
        End Get

    End Property

    ReadOnly Property Length As Long
        Get
            Return Fs.Length
        End Get
    End Property

    ''' <summary>
    ''' Builds the value seven bits at a time: each byte shifts the result left by 7 and adds its
    ''' low bits, and a byte below 128 ends it. For example, bytes 129 then 0 give 1, then 128.
    ''' </summary>
    Private Function ReadVariableLength() As Integer
        ' This value is always big-endian

        Dim Result As Integer
        Do
            Dim Value As Byte = ReadByte()

            ' Put first 7 bits of value into result
            Result <<= 7
            If Value < 128 Then
                ' If value was less than 128 then high bit was not set
                ' and this is the last byte of the variable length
                Result += Value
                Return Result
            Else
                ' Value was greater than 128 hence strip off the high bit (128)
                Result += (Value - 128)
            End If


        Loop
    End Function

End Class
