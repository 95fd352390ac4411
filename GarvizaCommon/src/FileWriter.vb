' Writes values to a binary file through a BinaryWriter over a FileStream opened in the
' constructor, in the layout FileReader reads back. Strings are preceded by a Boolean presence
' flag, arrays by an Int32 element count, dates are stored as their tick count and colours as
' their name. Close releases both streams and may be called repeatedly.
Imports System
Imports System.IO
Imports System.Drawing

Public Class FileWriter

    Dim Fn As String
    Dim Fs As FileStream
    Dim Bw As BinaryWriter

    Sub New(ByVal Filename As String)
        ' Defaults to FileMode.Create, which replaces any existing file.
        Me.New(Filename, FileMode.Create)
    End Sub

    Sub New(ByVal Filename As String, ByVal FileMode As FileMode)
        Fn = Filename
        Try
            ' A missing parent directory is created first; a bare file name gives an empty
            ' directory name, which is skipped.
            Dim Path = IO.Path.GetDirectoryName(Filename)
            If Not String.IsNullOrEmpty(Path) AndAlso Not IO.Directory.Exists(Path) Then
                IO.Directory.CreateDirectory(Path)
            End If
            Fs = New FileStream(Filename, FileMode)
            Bw = New BinaryWriter(Fs)
        Catch
            ' On any failure the streams are released and left as Nothing, so Writeable reports
            ' False.
            Close()
        End Try
    End Sub

    Sub Close()
        If Bw IsNot Nothing Then
            Bw.Close()
            Bw = Nothing
        End If
        If Fs IsNot Nothing Then
            Fs.Close()
            Fs = Nothing
        End If
    End Sub

    Sub Write(ByVal Value As Boolean)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As Byte)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As Short)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As Integer)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As Long)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As Single)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As Double)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As Date)
        Bw.Write(Value.Ticks)
    End Sub

    Sub Write(ByVal Value As Char)
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value As String)
        ' Nothing is written as a single False with no text; otherwise True precedes
        ' BinaryWriter's length-prefixed string.
        If Value Is Nothing Then
            Bw.Write(False)
        Else
            Bw.Write(True)
            Bw.Write(Value)
        End If
    End Sub

    Sub Write(ByVal Value As Color)
        ' The name has no presence flag, matching ReadColor; an unnamed colour's Name is its
        ' hexadecimal ARGB value.
        Bw.Write(Value.Name)
    End Sub

    Sub Write(ByVal Value() As Boolean)
        Bw.Write(Value.Length)
        For Each V As Boolean In Value
            Bw.Write(V)
        Next
    End Sub

    Sub Write(ByVal Value() As Byte)
        Bw.Write(Value.Length)
        ' Unlike the other arrays, the bytes follow the count in one block.
        Bw.Write(Value)
    End Sub

    Sub Write(ByVal Value() As Short)
        Bw.Write(Value.Length)
        For Each V As Short In Value
            Bw.Write(V)
        Next
    End Sub

    Sub Write(ByVal Value() As Integer)
        Bw.Write(Value.Length)
        For Each V As Integer In Value
            Bw.Write(V)
        Next
    End Sub

    Sub Write(ByVal Value() As String)
        Bw.Write(Value.Length)
        For Each V As String In Value
            ' Each element goes through Write(String), so Nothing entries keep their own flag.
            Write(V)
        Next
    End Sub

    Sub Write(ByVal Value As Rectangle)
        Bw.Write(Value.Left)
        Bw.Write(Value.Top)
        Bw.Write(Value.Width)
        Bw.Write(Value.Height)

    End Sub

    ReadOnly Property Filename As String
        Get
            Return Fn
        End Get
    End Property

    ReadOnly Property Writeable() As Boolean
        Get
            Return Fs IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Emits the lowest seven bits first, setting the high bit on every byte but the last. For
    ''' example, 300 writes 128 + 44 = 172, shifts to 2, then writes 2.
    ''' </summary>
    Private Sub WriteVariableLength(ByVal value As UInteger)
        Do
            If value < 128 Then
                ' Only 7 bits or less is being written
                Write(CByte(value))
                Return
            Else
                ' More than 7 bits is being written, must set 8th bit high
                Write(CByte(128 + (value And 127)))
                value >>= 7
            End If
        Loop
    End Sub
End Class
