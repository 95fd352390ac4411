Option Compare Text

''' <summary>
''' Paints a progress bar into a given rectangle (for owner-drawn items and cells); it is no
''' control of its own.
''' </summary>
Public Class ProgressBar

    Public ShowValue As Boolean = True
    Public ColorDone As Color = Color.SteelBlue
    Public ColorPending As Color = Color.LightSteelBlue
    Public TextColor As Color = Color.Black

    ''' <summary>
    ''' Value runs from 0 to 1 and is clamped. Text is drawn centred; without Text and with
    ''' ShowValue on, the percentage is drawn.
    ''' </summary>
    Public Sub Paint(ByVal g As Graphics, ByVal r As Rectangle, ByVal Value As Single, ByVal Text As String)
        If Single.IsNaN(Value) OrElse Value < 0 Then Value = 0
        If Value > 1 Then Value = 1
        Dim w As Integer = CInt(r.Width * Value)
        Dim b As New SolidBrush(ColorPending)
        g.FillRectangle(b, r)
        b.Color = ColorDone
        g.FillRectangle(b, New Rectangle(r.X, r.Y, w, r.Height))
        b.Dispose()
        If Text Is Nothing AndAlso ShowValue Then Text = Value.ToString("0%")
        If Text IsNot Nothing Then
            Static sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap}
            Dim tb As New SolidBrush(TextColor)
            Static fnt As Font = SystemFonts.DefaultFont
            g.DrawString(Text, fnt, tb, r, sf)
            tb.Dispose()
        End If
    End Sub

End Class
