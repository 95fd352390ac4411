''' <summary>
''' Stored as one byte in data files: the values must keep their order.
''' </summary>
Public Enum Priorities As Byte
    Disabled = 0
    Hidden = Disabled
    Lowest = 1
    Low = 2
    Normal = 3
    High = 4
    Highest = 5
End Enum

''' <summary>
''' How often a counter is reset. Stored as one byte in data files.
''' </summary>
Public Enum Intervals As Byte
    None
    Daily
    Weekly
    Days30
    Monthly
    Quarterly
    HalfYearly
    Yearly
End Enum

''' <summary>
''' How a grid column shows its values.
''' </summary>
Public Enum Formats
    None
    ''' <summary>A size in KB, with digit grouping.</summary>
    Size
    ''' <summary>Date and short time.</summary>
    DateTime
End Enum
