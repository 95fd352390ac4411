' Extends the standard split container in three ways: small embossed grip dots painted at the
' splitter's center, a splitter position expressed as a fraction of the two panels, and a
' SplitterDistance setter that ignores errors from the base. A change to GripCount and every
' resize invalidate the control so the dots are redrawn at the new center. SplitterPercent writes
' through the shadowed SplitterDistance.
Imports System.Drawing

Partial Public Class SplitContainer
    Inherits System.Windows.Forms.SplitContainer


    ''' <summary>
    ''' Semi-transparent pens, so the dots blend with whatever color the splitter has.
    ''' </summary>
    Private Light As New Pen(Color.FromArgb(196, Color.White))
    Private Dark As New Pen(Color.FromArgb(92, Color.Black))
    Private _SplitterWidth As Int32 = 6
    Private _GripCount As Int32 = 5

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub SplitContainer_Paint(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.PaintEventArgs) _
                                     Handles Me.Paint
        ' A count of 0 turns the grip off.
        If _GripCount <= 0 Then Exit Sub

        Dim GripStep As Integer = 5, i As Integer
        Select Case Orientation

            Case Windows.Forms.Orientation.Horizontal
                ' The row starts half its length before the center: with GripCount 4 and a
                ' splitter 200 wide at X 0, dots sit at 90, 95, 100 and 105. In Horizontal
                ' orientation the bar is horizontal, so the dots run across it.
                Dim x As Integer = SplitterRectangle.X + SplitterRectangle.Width \ 2 - (_GripCount * GripStep) / 2
                Dim y As Integer = SplitterRectangle.Y + SplitterRectangle.Height \ 2 - 1
                For i = 1 To _GripCount
                    DrawGripPoint(e.Graphics, x, y)
                    x += GripStep
                Next

            Case Windows.Forms.Orientation.Vertical
                Dim x As Integer = SplitterRectangle.X + SplitterRectangle.Width \ 2 - 1
                Dim y As Integer = SplitterRectangle.Y + SplitterRectangle.Height \ 2 - (_GripCount * GripStep) / 2
                For i = 1 To _GripCount
                    DrawGripPoint(e.Graphics, x, y)
                    y += GripStep
                Next
        End Select

    End Sub

    Private Sub Splitter_Resize(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles Me.Resize
        Invalidate()
    End Sub

#Region "Properties"

    <System.ComponentModel.DefaultValue(5)> _
    Public Property GripCount() As Integer
        Get
            Return _GripCount
        End Get
        Set(ByVal Value As Integer)
            ' Negative counts are rejected; 0 is allowed.
            If Value < 0 Then Throw New Exception("Illegal grip count value")
            _GripCount = Value
            Invalidate()
        End Set
    End Property
    Public Shadows Property SplitterDistance() As Integer
        Get
            Return MyBase.SplitterDistance
        End Get
        Set(ByVal Value As Integer)
            ' Any error raised by the base setter is ignored, and the call returns normally.
            On Error Resume Next
            MyBase.SplitterDistance = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(6)> _
    Public Shadows Property SplitterWidth() As Integer
        Get
            Return _SplitterWidth
        End Get
        Set(ByVal Value As Integer)
            _SplitterWidth = Value
            ' The getter returns this stored field rather than reading the base value.
            MyBase.SplitterWidth = _SplitterWidth
        End Set
    End Property
    Property SplitterPercent() As Single
        Get
            Select Case Orientation
                Case Windows.Forms.Orientation.Horizontal
                    ' The splitter width is not in the sum: Panel1 150 and Panel2 250 give 0.375.
                    ' If both are 0, the division gives NaN.
                    Return Panel1.Height / (Panel1.Height + Panel2.Height)
                Case Windows.Forms.Orientation.Vertical
                    Return Panel1.Width / (Panel1.Width + Panel2.Width)
            End Select
        End Get
        Set(ByVal Value As Single)
            Select Case Orientation
                Case Windows.Forms.Orientation.Horizontal
                    ' Goes through the shadowed SplitterDistance, so a distance the base rejects
                    ' is ignored. For example, 0.5 of 400 gives 200.
                    SplitterDistance = (Panel1.Height + Panel2.Height) * CSng(Value)
                Case Windows.Forms.Orientation.Vertical
                    SplitterDistance = (Panel1.Width + Panel2.Width) * CSng(Value)
            End Select
        End Set

    End Property

#End Region


    Private Sub DrawGripPoint(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer)
        ' Each dot spans x-1 to x+2, which is 4 pixels, dark on top and left and light on bottom
        ' and right for an embossed look; GripStep 5 leaves a one-pixel gap between dots.
        g.DrawLine(Dark, x - 1, y - 1, x + 1, y - 1) 'up ---
        g.DrawLine(Dark, x - 1, y, x - 1, y + 1)     'left |
        g.DrawLine(Light, x - 1, y + 2, x + 2, y + 2)   'down ___
        g.DrawLine(Light, x + 2, y - 1, x + 2, y + 1)   'right |
    End Sub
End Class
