Option Compare Text

''' <summary>
''' The numbering of a multi-part series, found from the name of any one part: RarOld (x.rar, x.r00 ...
''' x.r99, x.s00), RarNew (x.part01.rar), Ace (x.ace, x.c00), Split (x.001) or Numbered (the last digit
''' run of any other name). Index 0 is the first part; Item gives -1 for a name outside the series.
''' </summary>
Public Class Series

    Public Enum Types
        None
        RarOld
        RarNew
        Ace
        Split
        Numbered
    End Enum

    Private _Type As Types, Head As String, Tail As String, Digits As Integer

    Public Sub New(ByVal Filename As String)
        Parse(Filename, _Type, Head, Tail, Digits)
    End Sub

    Public ReadOnly Property Type() As Types
        Get
            Return _Type
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Filename As String) As Integer
        Get
            Dim T As Types, H As String = Nothing, E As String = Nothing, D As Integer
            Dim Index As Integer = Parse(Filename, T, H, E, D)
            If T = _Type AndAlso H = Head AndAlso E = Tail Then Return Index
            Return -1
        End Get
    End Property

    Public ReadOnly Property Filename(ByVal Index As Integer) As String
        Get
            Select Case _Type
                Case Types.None
                    Return Head
                Case Types.RarOld, Types.Ace
                    If Index = 0 Then Return Head & Tail
                    Return Head & "." & Chr(Asc(If(_Type = Types.Ace, "c"c, "r"c)) + (Index - 1) \ 100) & ((Index - 1) Mod 100).ToString("00")
                Case Types.Numbered
                    Return Head & Index.ToString(New String("0"c, Digits)) & Tail
                Case Else
                    Return Head & (Index + 1).ToString(New String("0"c, Digits)) & Tail
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Splits a name into the part before the number, the number's width and the part after it, and
    ''' returns the index. Old rar and ace volumes keep ".rar"/".ace" in Tail; their volumes are .r00
    ''' (s00 follows r99) and .c00.
    ''' </summary>
    Private Shared Function Parse(ByVal Name As String, ByRef T As Types, ByRef H As String, ByRef E As String, ByRef D As Integer) As Integer
        Dim M As Text.RegularExpressions.Match
        Dim Opt = Text.RegularExpressions.RegexOptions.IgnoreCase
        M = Text.RegularExpressions.Regex.Match(Name, "^(.*\.part)(\d+)(\.rar)$", Opt)
        If M.Success Then T = Types.RarNew : H = M.Groups(1).Value : E = ".rar" : D = M.Groups(2).Length : Return CInt(M.Groups(2).Value) - 1
        M = Text.RegularExpressions.Regex.Match(Name, "^(.*)\.(?:(rar)|([r-z])(\d\d)|(ace)|(c)(\d\d))$", Opt)
        If M.Success Then
            H = M.Groups(1).Value
            If M.Groups(2).Success Then T = Types.RarOld : E = ".rar" : Return 0
            If M.Groups(5).Success Then T = Types.Ace : E = ".ace" : Return 0
            If M.Groups(3).Success Then
                T = Types.RarOld : E = ".rar"
                Return (Asc(Char.ToLower(M.Groups(3).Value(0))) - Asc("r"c)) * 100 + CInt(M.Groups(4).Value) + 1
            End If
            T = Types.Ace : E = ".ace" : Return CInt(M.Groups(7).Value) + 1
        End If
        M = Text.RegularExpressions.Regex.Match(Name, "^(.*\.)(\d{3})$")
        If M.Success Then T = Types.Split : H = M.Groups(1).Value : E = "" : D = 3 : Return CInt(M.Groups(2).Value) - 1
        M = Text.RegularExpressions.Regex.Match(Name, "^(.*?)(\d+)(\D*)$")
        If M.Success AndAlso M.Groups(2).Length < 10 Then T = Types.Numbered : H = M.Groups(1).Value : E = M.Groups(3).Value : D = M.Groups(2).Length : Return CInt(M.Groups(2).Value)
        T = Types.None : H = Name : E = "" : D = 0
        Return 0
    End Function

End Class
