''' <summary>
''' Shows playback progress as a filled bar with a time scale, and turns left clicks on the bar into
''' a time in seconds. Duration and Position are stored in seconds. Their setters update the text of
''' labDuration and labPosition through StrPos and invalidate labBar, whose Paint handler redraws
''' the fill, ticks and labels from those two values. Position is clamped to the current Duration,
''' so Duration should be set first. A left click raises PositionClicked with the clicked time but
''' leaves Position to whoever handles the event.
''' </summary>
Public Class PositionBar

    Delegate Sub PositionClickedEventHandler(ByVal sender As PositionBar, ByVal Position As Single)
    Event PositionClicked As PositionClickedEventHandler

    Private Sub labBar_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles labBar.Paint
        Dim rc As Rectangle = labBar.ClientRectangle
        rc.Width -= 1
        rc.Height -= 1
        With e.Graphics

            ' With no duration there is nothing to scale against, so an empty grey box is drawn
            ' and the divisions below by Duration are never reached.
            If Duration = 0 Then
                .FillRectangle(SystemBrushes.ControlLight, rc)
                .DrawRectangle(SystemPens.ControlDark, rc)
                Exit Sub
            End If

            .FillRectangle(SystemBrushes.Window, rc)

            ' Current time
            Dim rcTime As Rectangle = rc
            ' The fill width is the played fraction of the bar: a width of 200, Position 30 and
            ' Duration 120 give 50 pixels.
            rcTime.Width = rcTime.Width * Position / Duration
            Dim br As New SolidBrush(labBar.ForeColor)
            .FillRectangle(br, rcTime)
            br.Dispose()
            ' drop shine
            Static bl As New SolidBrush(Color.FromArgb(64, Color.White))
            rcTime.Height *= 0.25
            .FillRectangle(bl, rcTime)

            ' Ticks
            Dim sz As SizeF = .MeasureString(StrPos(Duration), Me.Font)
            ' Label spacing is based on the text for Duration itself, taken as the widest label;
            ' how many such labels fit across the bar decides the tick count.
            Dim CntTicks As Integer = rc.Width \ sz.Width
            If CntTicks > 0 Then
                '      Major ticks
                Dim TickSec As Integer = Duration \ CntTicks
                Dim PosStep, LableStep As Integer 'In seconds
                ' Raw seconds per label are rounded up to a fixed step, and a value on a boundary
                ' such as 60 takes the first matching case. Example: Duration 3600, a bar 400 wide
                ' and labels 40 wide give 10 labels and 360 s, which becomes labels every 600 s
                ' with minor ticks every 60 s.
                Select Case TickSec
                    Case 0 To 60
                        TickSec = 60
                        PosStep = 10
                    Case 60 To 300
                        TickSec = 300
                        PosStep = 60
                    Case 300 To 600
                        TickSec = 600
                        PosStep = 60
                    Case 600 To 900
                        TickSec = 900
                        PosStep = 300
                    Case 900 To 1800
                        TickSec = 1800
                        PosStep = 300
                    Case Else
                        TickSec = 3600
                        PosStep = 900
                End Select
                Dim PixelsPerSecond As Single = rc.Width / Duration
                Dim clr As Color = Color.FromArgb(128, Color.Black)
                Dim p As New Pen(clr)
                Dim TickPix As Single = PosStep * PixelsPerSecond
                ' Minor ticks run from two thirds of the height down to the bottom; major ticks
                ' fill the space above them, with their labels drawn at the top.
                Dim LabelY As Integer = rc.Height * 0.66
                For x As Single = 0 To rc.Width - 1 Step TickPix
                    .DrawLine(p, x, LabelY, x, rc.Bottom)
                Next

                ' Each labelled tick advances LableSec by TickSec so the text matches its x
                ' position: at 400 px for 3600 s, 600 s labels are about 67 px apart.
                LableStep = TickSec
                TickPix = LableStep * PixelsPerSecond
                Dim LableSec As Integer = 0
                For x As Single = 0 To rc.Width - 1 Step TickPix
                    .DrawLine(p, x, 0, x, LabelY - 1)
                    Dim br2 As New SolidBrush(clr)
                    .DrawString(StrPos(LableSec), Me.Font, br2, CSng(x), 0)
                    br2.Dispose()
                    LableSec += TickSec
                Next
                p.Dispose()
            End If

            .DrawRectangle(SystemPens.ControlText, rc)

        End With
    End Sub
    Private Sub labBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labBar.MouseDown
        If Not e.Button = Windows.Forms.MouseButtons.Left Then Exit Sub
        ' Maps the click x across the whole bar width to seconds: Duration 120 on a bar 240 wide
        ' turns x = 60 into 30. Position is not changed here.
        Dim SecondsPerPixel As Single = _Duration / labBar.Width
        ' Raise event with the clicked position
        RaiseEvent PositionClicked(Me, e.X * SecondsPerPixel)
    End Sub

#Region "Properties"

    <System.ComponentModel.DefaultValue(GetType(Color), "DimGray")> _
    Public Property BarColor() As Color
        Get
            Return labBar.ForeColor
        End Get
        Set(ByVal Value As Color)
            labBar.ForeColor = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property Position() As Single
        Get
            Return _Position
        End Get
        Set(ByVal Value As Single)
            ' Clamping to 0..Duration happens after the change test; a later change to Duration
            ' does not re-clamp Position.
            If Value <> _Position Then
                _Position = Value
                If _Position < 0 Then
                    _Position = 0
                ElseIf _Position > _Duration Then
                    _Position = _Duration
                End If
                labPosition.Text = StrPos(_Position)
                labBar.Invalidate()
            End If
        End Set
    End Property
    Private _Position As Single
    <System.ComponentModel.Browsable(False)> _
    Public Property Duration() As Single
        Get
            Return _Duration
        End Get
        Set(ByVal Value As Single)
            ' Negative durations are stored as 0, which the paint handler draws as an empty bar.
            If Value <> _Duration Then
                _Duration = Value
                If _Duration < 0 Then _Duration = 0
                labDuration.Text = StrPos(_Duration)
                labBar.Invalidate()
            End If
        End Set
    End Property
    Private _Duration As Single
#End Region

#Region "Private"
    ''' <summary>
    ''' The Single values callers pass are rounded to whole seconds; hours appear only when nonzero:
    ''' 3725 gives "1:02:05", 125 gives "2:05".
    ''' </summary>
    Private Function StrPos(ByVal Seconds As Long) As String
        Dim h As Int32 = Seconds \ 3600
        Seconds = Seconds Mod 3600
        Dim m As Int32 = Seconds \ 60
        Seconds = Seconds Mod 60
        Dim s As Int32 = Seconds
        If h = 0 Then
            Return m.ToString & ":" & s.ToString("00")
        Else
            Return h.ToString & ":" & m.ToString("00") & ":" & s.ToString("00")
        End If
    End Function
#End Region

End Class
