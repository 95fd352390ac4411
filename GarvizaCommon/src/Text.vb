' Turns dates, elapsed times and counts into display text in the current culture's formats.
Option Compare Text

''' <summary>
''' Formatting of numbers and dates for display.
''' </summary>
Public Module Text

    Public Function DateTime(ByVal Value As Date) As String
        ' The default Date shows as an empty string.
        If Value = Nothing Then
            Return String.Empty
        Else
            Return Value.ToShortDateString & " " & Value.ToShortTimeString
        End If
    End Function

    ''' <summary>
    ''' Whole seconds come from ticks, at ten million per second. Hours do not wrap at 24, so 3725
    ''' seconds gives "01:02:05".
    ''' </summary>
    Public Function Duration(ByVal Value As Date) As String
        Dim s As Long = Value.Ticks \ 10000000
        Dim h As Integer = s \ 3600
        s -= (h * 3600)
        Dim m As Integer = s \ 60
        s -= (m * 60)
        Return h.ToString("00") & m.ToString("\:00") & s.ToString("\:00")
    End Function

    Public Function Count(ByVal Value As Long) As String
        Return Value.ToString("#,#0")
    End Function

End Module
