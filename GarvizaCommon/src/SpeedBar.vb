' Draws a scrolling chart of recent integer readings. Add pushes a value stamped with the current
' time onto the front of a fixed 2048-slot history and repaints. The Paint handler scales the
' history against GetMaxSpeed and then draws, in order, the grid with its scale labels, a filled
' area and outline of the samples with the newest at the right edge, and time labels under the
' vertical grid lines. The appearance properties store their value and invalidate, so any change
' shows on the next paint. PaintLabel and Alpha are shared by the scale and time labels.
Imports Microsoft.VisualBasic.DateAndTime

Public Class SpeedBar
    Inherits ThemedControl

    ''' <summary>
    ''' History length. Each sample gets one pixel column, so columns more than 2048 from the right
    ''' edge are plotted as zero.
    ''' </summary>
    Private Const MaxValues As Int32 = 2048
    ''' <summary>
    ''' Index 0 is the newest sample; slots not yet filled keep a default Time and a Value of 0.
    ''' </summary>
    Private _Items(MaxValues - 1) As Item
    Private _Speed As Int32 = DefSpeed
    Private _XGrid As Int32 = DefXGrid
    Private _YGrid As Int32 = DefYGrid
    Private _ShowTime As Boolean = DefShowTime
    Private _Smoothing As Boolean = DefSmoothing
    Private _Transparent As Boolean = DefTransparent
    Private _ShowScale As Boolean = DefShowScale
    Private _BackColor As Color = Color.FromName(DefBackColor)
    Private _ForeColor As Color = Color.FromName(DefForeColor)
    Private _GridColor As Color = Color.FromName(DefGridColor)
    Private _ValueColor As Color = Color.FromName(DefValueColor)
    Private _FillColor As Color = Color.FromName(DefFillColor)
    Private _Font As Font = New Font("Arial", 7)

    Private Const DefSpeed As Int32 = 0
    Private Const DefXGrid As Int32 = 12
    Private Const DefYGrid As Int32 = 2
    Private Const DefShowTime As Boolean = True
    Private Const DefTransparent As Boolean = True
    Private Const DefShowScale As Boolean = True
    Private Const DefSmoothing As Boolean = True
    Private Const DefBackColor As String = "Window"
    Private Const DefForeColor As String = "WindowText"
    Private Const DefGridColor As String = "Gainsboro"
    Private Const DefValueColor As String = "Red"
    Private Const DefFillColor As String = "PeachPuff"

    Private Sub SpeedBarPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim g As Graphics = e.Graphics, i As Int32, x, y As Int32
        Dim Rc As Rectangle = Me.ClientRectangle, MaxSpeed As Int32 = GetMaxSpeed()
        With Rc
            ' ClientRectangle starts at 0, so w and h are one more than the client width and
            ' height; sample i is drawn at column Width - i.
            Dim w As Int32 = .Width - .Left + 1
            Dim h As Int32 = .Height - .Top + 1
            If _Smoothing Then g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            '1. Grid
            Dim p As New Pen(GridColor)
            ' Vertical lines are measured from the right edge so they line up with sample columns:
            ' line i sits at offset w*i\(XGrid+1), the same offset later used to pick the sample
            ' whose time is printed under it.
            If _XGrid > 0 Then
                For i = 0 To _XGrid + 1
                    x = w * i \ (_XGrid + 1)
                    Dim Xx As Int32 = Rc.Width - x
                    g.DrawLine(p, Xx, Rc.Top, Xx, Rc.Bottom)
                Next
            End If
            If _YGrid > 0 Then
                Dim z As Integer = _YGrid + 1
                For i = 0 To z
                    ' Line i marks MaxSpeed*i/z: YGrid 2 and MaxSpeed 90 give labels 30, 60 and
                    ' 90. CInt(True) is -1, so the top label, whose Yy is -1, is moved down one
                    ' pixel to 0.
                    Dim Yy As Integer = Rc.Height - h * i \ z
                    g.DrawLine(p, Rc.Left, Yy, Rc.Right, Yy)
                    If ShowScale AndAlso i > 0 Then PaintLabel( _
                                                CInt(MaxSpeed / z * i).ToString, _
                                                g, 0, Yy - CInt(i = z), ContentAlignment.TopLeft)
                Next
            End If
            p.Dispose()

            '2. Сreate path
            Dim Pg(w * 2 - 1) As Point, xt As Int32 = w * 2 - 1
            i = 0
            For x = Rc.Right To Rc.Left Step -1
                ' A value is placed h*Value\MaxSpeed pixels above the bottom. MaxSpeed is at least
                ' 1, so the division is always defined; with a fixed Speed, larger values land
                ' above the top.
                y = Rc.Height - h * If(i < MaxValues, _Items(i).Value, 0) \ MaxSpeed
                Pg(i).X = x
                Pg(i).Y = y
                Pg(xt - i).X = x
                Pg(xt - i).Y = Rc.Height
                i += 1
            Next

            '3. Fill 
            Dim bSh As New SolidBrush(Color.FromArgb(Alpha(), _FillColor))
            g.FillPolygon(bSh, Pg)
            bSh.Dispose()

            '4. Draw
            ReDim Preserve Pg(w - 1)
            Dim pv As New Pen(_ValueColor)
            g.DrawLines(pv, Pg)
            pv.Dispose()

            '5. Grid labels
            If ShowTime Then
                For i = 1 To _XGrid
                    x = w * i \ (_XGrid + 1)
                    ' Skips offsets past the history, and slots never filled, whose Time is still
                    ' Date.MinValue.
                    If x < MaxValues AndAlso _Items(x).Time > Date.MinValue Then
                        Dim LabelX As Int32 = Rc.Width - x
                        Dim s As String = _Items(x).Time.ToShortTimeString
                        PaintLabel(s, g, LabelX, Rc.Height - 1, ContentAlignment.BottomCenter)
                    End If
                Next
            End If
        End With
    End Sub
    Sub New()
        MyBase.New()

        ' All painting happens in the Paint handler with double buffering. ResizeRedraw is needed
        ' because the grid and the sample columns depend on the size.
        SetStyle( _
                 ControlStyles.ResizeRedraw Or _
                 ControlStyles.UserPaint Or _
                 ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.OptimizedDoubleBuffer, True)

    End Sub

#Region "Properties"

    ''' <summary>
    ''' A positive Speed fixes the top of the scale; 0 or less lets GetMaxSpeed use the largest
    ''' recorded value.
    ''' </summary>
    <System.ComponentModel.DefaultValue(DefSpeed)> _
    Property Speed() As Integer
        Get
            Return _Speed
        End Get
        Set(ByVal Value As Integer)
            _Speed = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Color), DefBackColor)> _
    Public Overrides Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As Color)
            ' Kept in a field and also passed to the base, so the base control's own background
            ' matches.
            _BackColor = Value
            MyBase.BackColor = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Color), DefForeColor)> _
    Public Overrides Property ForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal Value As Color)
            _ForeColor = Value
            MyBase.ForeColor = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Color), DefGridColor)> _
    Property GridColor() As Color
        Get
            Return _GridColor
        End Get
        Set(ByVal Value As Color)
            _GridColor = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Color), DefFillColor)> _
    Property FillColor() As Color
        Get
            Return _FillColor
        End Get
        Set(ByVal Value As Color)
            _FillColor = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Color), DefValueColor)> _
    Property ValueColor() As Color
        Get
            Return _ValueColor
        End Get
        Set(ByVal Value As Color)
            _ValueColor = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(DefXGrid)> _
    Property XGrid() As Integer
        Get
            Return _XGrid
        End Get
        Set(ByVal Value As Integer)
            _XGrid = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(DefYGrid)> _
    Property YGrid() As Integer
        Get
            Return _YGrid
        End Get
        Set(ByVal Value As Integer)
            _YGrid = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(DefSmoothing)> _
    Property Smoothing() As Boolean
        Get
            Return _Smoothing
        End Get
        Set(ByVal Value As Boolean)
            _Smoothing = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(DefTransparent)> _
    Property Transparent() As Boolean
        Get
            Return _Transparent
        End Get
        Set(ByVal Value As Boolean)
            _Transparent = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(DefShowTime)> _
    Property ShowTime() As Boolean
        Get
            Return _ShowTime
        End Get
        Set(ByVal Value As Boolean)
            _ShowTime = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(DefShowScale)> _
    Property ShowScale() As Boolean
        Get
            Return _ShowScale
        End Get
        Set(ByVal Value As Boolean)
            _ShowScale = Value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Font), "Arial, 7pt")> _
    Public Overrides Property Font() As Font
        Get
            ' _Font is still Nothing while the base constructor scales the control.
            Return If(_Font, MyBase.Font)
        End Get
        Set(ByVal Value As Font)
            _Font = Value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Returns the history array itself, so writes through it show on the next paint without
    ''' calling Add.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    ReadOnly Property Items() As SpeedBar.Item()
        Get
            Return _Items
        End Get
    End Property
    Public Sub Add(ByVal Value As Integer)
        ' Copies each slot to the next index, working from the end down so nothing is overwritten
        ' before it moves; the sample in the last slot is dropped.
        Dim i As Int32 = MaxValues - 1
        Do
            _Items(i) = _Items(i - 1)
            i -= 1
        Loop Until i < 1
        _Items(0).Value = Value
        _Items(0).Time = Now
        Invalidate()
    End Sub

    ''' <summary>
    ''' The result is never below 1, so an empty or all-zero history still gives a usable divisor
    ''' for the paint handler.
    ''' </summary>
    Private Function GetMaxSpeed() As Integer
        Dim MaxSpeed As Int32
        If _Speed > 0 Then
            MaxSpeed = _Speed
        Else
            Dim i As Integer
            Do
                If _Items(i).Value > MaxSpeed Then MaxSpeed = _Items(i).Value
                i += 1
            Loop Until i = MaxValues
        End If
        If MaxSpeed < 1 Then MaxSpeed = 1
        Return MaxSpeed
    End Function

    Private Sub PaintLabel( _
                        ByVal s As String, _
                        ByVal g As Graphics, _
                        ByVal x As Int32, _
                        ByVal y As Int32, _
                        ByVal Align As ContentAlignment)

        Dim sz As SizeF = g.MeasureString(s, Font)
        ' Left alignments keep x; centered ones move left by half the text width, right ones by
        ' the full width. The second Select does the same vertically, so BottomCenter time labels
        ' at Rc.Height - 1 sit centered on their grid line just above the bottom edge.
        Select Case Align
            Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                x -= sz.Width \ 2
            Case Else
                x -= CInt(sz.Width)
        End Select
        Select Case Align
            Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
            Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                y -= sz.Height \ 2
            Case Else
                y -= CInt(sz.Height)
        End Select

        ' The background box is half transparent when Transparent is set, so the chart behind the
        ' text stays visible.
        Dim br As New SolidBrush(Color.FromArgb(Alpha(), BackColor))
        g.FillRectangle(br, x, y, sz.Width, sz.Height)
        br.Dispose()
        Dim p As New Pen(_GridColor)
        g.DrawRectangle(p, x, y, sz.Width, sz.Height)
        p.Dispose()
        br = New SolidBrush(_ForeColor)
        g.DrawString(s, Font, br, x, y)
        br.Dispose()

    End Sub
    ''' <summary>
    ''' 128 is half opacity for the fill and label backgrounds; 255 is opaque.
    ''' </summary>
    Private Function Alpha() As Byte
        If _Transparent Then Return 128 Else Return 255
    End Function


#End Region

#Region "Struct: Item"
    Structure Item
        ''' <summary>
        ''' Add sets Time from Now and Value from the reading to plot.
        ''' </summary>
        Dim Time As DateTime
        Dim Value As Int32
    End Structure
#End Region

End Class
