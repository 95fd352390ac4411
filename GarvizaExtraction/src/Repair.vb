Option Compare Text
Option Strict On
Option Explicit On
''' <summary>Checks and repairs a set of files with its par2 recovery files (the par2 tool)</summary>
Public Class Repair
    ''' <summary>Result of a repair; each value has two names</summary>
    Public Enum Results
        FileOK = 0
        Ok = 0
        RepairComplete = 1
        Repaired = 1
        NotEnoughDataBlocks = 2
        BlocksNeeded = 2
    End Enum
    Public Class RepairEventArgs
        Inherits EventArgs
        Private _Result As Results, _MissingBlocks As Integer, _Output As String
        Friend Sub New(ByVal Result As Results, ByVal MissingBlocks As Integer, ByVal Output As String)
            _Result = Result : _MissingBlocks = MissingBlocks : _Output = Output
        End Sub
        Public ReadOnly Property Result() As Results
            Get
                Return _Result
            End Get
        End Property
        ''' <summary>Recovery blocks still needed (BlocksNeeded only; 0 when the tool failed otherwise)</summary>
        Public ReadOnly Property MissingBlocks() As Integer
            Get
                Return _MissingBlocks
            End Get
        End Property
        ''' <summary>What the tool printed</summary>
        Public ReadOnly Property Output() As String
            Get
                Return _Output
            End Get
        End Property
    End Class
    Public Event Completed(ByVal sender As Repair, ByVal e As RepairEventArgs)
    Private _ParFile As String
    Private Context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
    Public Sub New(ByVal ParFile As String)
        _ParFile = ParFile
    End Sub
    ''' <summary>Starts the repair; Completed follows</summary>
    Public Sub Start()
        Common.Background(AddressOf Work)
    End Sub
    Private Sub Work()
        Dim Output As String = Nothing
        Dim rc As Integer = Common.RunTool("par2", "r -q -- " & Common.Quote(_ParFile), IO.Path.GetDirectoryName(IO.Path.GetFullPath(_ParFile)), Output)
        Dim Needed As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Output, "You need (\d+) more recovery blocks")
        Dim e As RepairEventArgs
        If rc = 0 AndAlso Output.Contains("All files are correct") Then
            e = New RepairEventArgs(Results.Ok, 0, Output)
        ElseIf rc = 0 AndAlso Output.Contains("Repair complete") Then
            e = New RepairEventArgs(Results.Repaired, 0, Output)
        ElseIf Needed.Success Then
            e = New RepairEventArgs(Results.BlocksNeeded, CInt(Needed.Groups(1).Value), Output)
        Else
            'Any other failure of the tool: the set cannot be repaired, Output tells why
            e = New RepairEventArgs(Results.BlocksNeeded, 0, Output)
        End If
        Common.Post(Context, Sub() RaiseEvent Completed(Me, e))
    End Sub
End Class
