' Declares two shared enumerations: the value kinds a table column can hold, and three comparison
' outcomes visible only inside this assembly.
Option Compare Text

Public Module TableCommon
    ''' <summary>
    ''' Members take default values from zero upward, so String is 0 and Date is 8.
    ''' </summary>
    Public Enum TableColumnTypes
        [String]
        [Boolean]
        [Byte]
        [Short]
        [Integer]
        [Long]
        [Single]
        [Double]
        [Date]
    End Enum
    Friend Enum TableSeekResults
        [Equal]
        [Smaller]
        [Larger]
    End Enum
End Module
