''' <summary>
''' Tells through True whether Interval seconds have passed since it last fired, timed by
''' DateAndTime.Timer (seconds since midnight); Once fires only a single time.
''' </summary>
Public Class Every
    Private Mode As Modes = Modes.Interval
    Private Interval As Double
    Private Last As Double
    Private Fired As Boolean
    Public Enum Modes
        Interval
        IntervalWithFirst
        Once
        Second = Interval
        Seconds = Interval
    End Enum
    Public Sub New(ByVal Interval As Double, ByVal Mode As Modes)
        Me.Interval = Interval
        Me.Mode = Mode
        If Mode <> Modes.IntervalWithFirst Then Last = DateAndTime.Timer
    End Sub
    Public Function [True]() As Boolean
        ' Timer below Last means midnight passed and Timer restarted from zero, so it fires then
        ' too.
        If DateAndTime.Timer - Last >= Interval OrElse DateAndTime.Timer < Last Then
            Last = DateAndTime.Timer
            If Fired AndAlso Mode = Modes.Once Then Return False
            Fired = True
            Return True
        End If
    End Function
End Class
