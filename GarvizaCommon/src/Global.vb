Option Compare Text
Public Module [Global]

#Region "Flicker"

    ''' <summary>
    ''' Win32 call: a window handle suspends drawing of that window, and IntPtr.Zero resumes it.
    ''' </summary>
    Public Declare Function LockWindowUpdate Lib "user32" (ByVal Handle As IntPtr) As Integer

#End Region

#Region "Enumerations and combinations"

    ''' <summary>
    ''' Builds the digits from last to first, each one Value Mod the base length, looked up in Base.
    ''' For example, 5 in base "01" gives "101", and 0 gives Base's first character. Value must not
    ''' be negative, and Base can have at most 255 characters.
    ''' </summary>
    Public Function BaseEncode(ByVal Value As Integer, ByVal Base As String) As String
        Dim BaseCount As Byte = CByte(Base.Length)
        Dim BasePosition As Byte
        Dim Result As String = ""
        Do
            BasePosition = CByte(Value Mod BaseCount)
            Result = Base.Chars(BasePosition) & Result
            Value \= BaseCount
        Loop Until Value = 0
        Return Result
    End Function

    ''' <summary>
    ''' Reverses BaseEncode by Horner's scheme: "101" with "01" gives ((1×2)+0)×2+1 = 5. A character
    ''' missing from Base adds -1.
    ''' </summary>
    Public Function BaseDecode(ByVal Value As String, ByVal Base As String) As Integer
        Dim BaseCount As Integer = Base.Length
        Dim Result As Integer
        Dim C As Char
        For I = 0 To Value.Length - 1
            C = Value.Chars(I)
            Result *= BaseCount
            Result += Base.IndexOf(C)
        Next
        Return Result
    End Function

#Region "Statistics"

    Public Function [Max](ByVal Value1 As Integer, ByVal Value2 As Integer) As Integer
        If Value1 > Value2 Then Return Value1
        Return Value2
    End Function

    ''' <summary>
    ''' Compares with late binding; Nothing counts as absent, and values that cannot be compared
    ''' give Nothing.
    ''' </summary>
    Public Function [Max](ByVal Value1 As Object, ByVal Value2 As Object) As Object
        Try
            If Value1 Is Nothing Then Return Value2
            If Value2 Is Nothing Then Return Value1
            If Value1 > Value2 Then Return Value1
            Return Value2
        Catch
            Return Nothing
        End Try
    End Function

    Public Function [Min](ByVal Value1 As Integer, ByVal Value2 As Integer) As Integer
        If Value1 < Value2 Then Return Value1
        Return Value2
    End Function

    Public Function [Min](ByVal Value1 As Object, ByVal Value2 As Object) As Object
        Try
            If Value1 Is Nothing Then Return Value2
            If Value2 Is Nothing Then Return Value1
            If Value1 < Value2 Then Return Value1
            Return Value2
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clamps Value into the range; Minimum is checked first.
    ''' </summary>
    Public Function Between(ByVal Value As Object, ByVal Minimum As Object, ByVal Maximum As Object) As Object
        If Value < Minimum Then Return Minimum
        If Value > Maximum Then Return Maximum
        Return Value
    End Function

#End Region

    ''' <summary>
    ''' Keeps the UI responsive while waiting by pumping messages in a busy loop.
    ''' </summary>
    Public Sub Wait(ByVal Seconds As Double)
        Dim Duration As DateTime = Now.AddSeconds(Seconds)
        Do While Now < Duration
            Application.DoEvents()
        Loop
    End Sub

    Public Sub Swap(ByRef Value1 As Object, ByRef Value2 As Object)
        Dim O As Object = Value1
        Value1 = Value2
        Value2 = O
    End Sub

#End Region

#Region "Filesystem"

    Public Function ValidFilename(ByVal Text As String) As String
        ' Nothing, or text longer than 250 characters, gives an empty string.
        If Text Is Nothing OrElse Text.Length > 250 Then Return ""
        For Each C As Char In Text
            Select Case Asc(C)
                Case 0 To 31, 34, 60, 62, 124 ' 0 to 31, ", <, >, |
                    ' Replace changes every occurrence, so later repeats of the same character are
                    ' already handled.
                    Text = Text.Replace(C, "_")
                Case 58, 92, 42, 63, 47
                    ' Windows: \, :, *, ?, /
                    Text = Text.Replace(C, "_")
            End Select
        Next
        Return Text
    End Function

#End Region

    ''' <summary>
    ''' Returns a proxy with credentials for one particular user name, and Nothing for anyone else.
    ''' </summary>
    Public Function ZendadorProxy() As System.Net.WebProxy
        If Environment.UserName = "demo01" Then
            Dim Pass As String = Today.ToString("MMMyyyy").ToLower
            Dim Result As New System.Net.WebProxy("webproxy.example:8080")
            Result.Credentials = New System.Net.NetworkCredential(Environment.UserName, Pass)
            Return Result
        Else
            Return Nothing
        End If
    End Function

End Module
