Option Compare Text

Imports System.Drawing.Drawing2D

''' <summary>
''' One cell of a chart: the value of a row in a column.
''' </summary>
Public Class ChartValue
  ''' <summary>
  ''' Area of the last paint, used for hit testing. A field, because Chart sets its members.
  ''' </summary>
  Friend _Bounds As Rectangle
  Friend ReadOnly Column As ChartColumn
  Public ReadOnly Row As ChartRow
  Public Value As Single

  Friend Sub New(Column As ChartColumn, Row As ChartRow, Value As Single)
    Me.Column = Column
    Me.Row = Row
    Me.Value = Value
  End Sub
End Class

''' <summary>
''' A box with fill, border and an optional (vertical) text. Bars are painted with it as well, so
''' the fill follows the chart's FillStyle.
''' </summary>
Public Class ChartText
  Private Chart As Chart
  Public Text As String
  Public Alignment As StringAlignment = StringAlignment.Center
  Public TextColor As Color = Color.Black
  Public FillColor As Color = Color.Transparent
  Public BorderColor As Color = Color.Transparent
  Public LineWidth As Single = 1
  Public Vertical As Boolean

  Sub New(Chart As Chart)
    Me.Chart = Chart
  End Sub

  Private Function GetFormat() As StringFormat
    Dim sf As New StringFormat
    sf.Alignment = Alignment
    sf.LineAlignment = StringAlignment.Center
    Return sf
  End Function

  Public Function GetSize(g As Graphics) As SizeF
    If Text Is Nothing Then Return SizeF.Empty
    Dim sf As StringFormat = GetFormat()
    Dim s As SizeF = g.MeasureString(Text, Chart.Font, New PointF(0, 0), sf)
    sf.Dispose()
    If Vertical Then s = New SizeF(s.Height, s.Width)
    Return New SizeF(CSng(Math.Ceiling(s.Width)), CSng(Math.Ceiling(s.Height)))
  End Function

  Public Sub Paint(g As Graphics, r As Rectangle)
    If FillColor.A > 0 AndAlso r.Width > 0 AndAlso r.Height > 0 Then
      Dim br As Brush = GetBrush(r)
      g.FillRectangle(br, r)
      br.Dispose()
    End If
    If BorderColor.A > 0 AndAlso LineWidth > 0 Then
      Dim p As New Pen(BorderColor, LineWidth)
      p.Alignment = PenAlignment.Inset
      g.DrawRectangle(p, r)
      p.Dispose()
    End If
    If Text IsNot Nothing Then
      Dim br As New SolidBrush(TextColor)
      Dim sf As StringFormat = GetFormat()
      If Vertical Then
        ' Vertical text reads from bottom to top: drawn turned by -90 degrees around the centre.
        Dim state As Drawing2D.GraphicsState = g.Save()
        g.TranslateTransform(r.X + r.Width / 2.0F, r.Y + r.Height / 2.0F)
        g.RotateTransform(-90)
        g.DrawString(Text, Chart.Font, br, New RectangleF(-r.Height / 2.0F, -r.Width / 2.0F, r.Height, r.Width), sf)
        g.Restore(state)
      Else
        g.DrawString(Text, Chart.Font, br, r, sf)
      End If
      sf.Dispose()
      br.Dispose()
    End If
  End Sub

  Private Function GetBrush(r As Rectangle) As Brush
    Dim Dark As Color = ControlPaint.Dark(FillColor, 0.1)
    Dim Light As Color = ControlPaint.LightLight(FillColor)
    Dim lb As LinearGradientBrush
    Select Case Chart.FillStyle
      Case Chart.FillStyles.VerticalGradient
        lb = New LinearGradientBrush(r, FillColor, Dark, LinearGradientMode.Vertical)
      Case Chart.FillStyles.HorizontalGradient
        lb = New LinearGradientBrush(r, FillColor, Dark, LinearGradientMode.Horizontal)
      Case Chart.FillStyles.PillarInsideLight
        ' Edges in the colour, a light stripe in the middle.
        lb = New LinearGradientBrush(r, FillColor, Light, LinearGradientMode.Horizontal)
        lb.SetBlendTriangularShape(0.5)
      Case Chart.FillStyles.PillarOutsideLight
        lb = New LinearGradientBrush(r, Light, FillColor, LinearGradientMode.Horizontal)
        lb.SetBlendTriangularShape(0.5)
      Case Else
        Return New SolidBrush(FillColor)
    End Select
    ' Gradient brushes repeat beyond their rectangle; clamping avoids a stripe at the far edge.
    lb.WrapMode = WrapMode.TileFlipX
    Return lb
  End Function
End Class

''' <summary>
''' The column labels below the chart area.
''' </summary>
Public Class ChartXAxis
  Private Chart As Chart
  Public Visible As Boolean = True
  Public Text As String
  Public TextColor As Color = Color.Black
  Public LineColor As Color = Color.Black
  Public GridColor As Color = Color.LightGray
  Public LineLength As Integer = 4
  Public Vertical As Boolean
  Public Size As Integer

  Sub New(Chart As Chart)
    Me.Chart = Chart
  End Sub

  ''' <summary>
  ''' Height of the label strip: half the tick length, the highest column label (wrapped into its
  ''' column width) and the axis title.
  ''' </summary>
  Public Sub SetSize(g As Graphics, r As Rectangle)
    Size = 0
    If Not Visible Then Exit Sub
    Dim t As New ChartText(Chart)
    t.Vertical = Vertical
    Dim h As Single
    Dim n As Integer = Math.Max(1, Chart.Columns.Count)
    Dim w As Integer = Math.Max(1, (r.Width - Chart.YAxis.Size) \ n)
    For Each c As ChartColumn In Chart.Columns
      Dim s As SizeF
      If Vertical OrElse c.Text Is Nothing Then
        t.Text = c.Text
        s = t.GetSize(g)
      Else
        s = g.MeasureString(c.Text, Chart.Font, w)
      End If
      If s.Height > h Then h = s.Height
    Next
    If h = 0 Then h = g.MeasureString("X", Chart.Font).Height
    Size = LineLength \ 2 + CInt(Math.Ceiling(h))
    If Text IsNot Nothing Then
      t.Vertical = False
      t.Text = Text
      Size = Size + CInt(t.GetSize(g).Height)
    End If
    Size = Size + 1
  End Sub
End Class

''' <summary>
''' The value labels left of the chart area.
''' </summary>
Public Class ChartYAxis
  Private Chart As Chart
  Public Visible As Boolean = True
  Public Text As String
  Public TextColor As Color = Color.Black
  Public LineColor As Color = Color.Black
  Public GridColor As Color = Color.LightGray
  Public LineLength As Integer = 4
  Public Size As Integer
  ''' <summary>
  ''' Step between two labels, set by the chart before SetSize.
  ''' </summary>
  Public Interval As Single = 1

  Sub New(Chart As Chart)
    Me.Chart = Chart
  End Sub

  ''' <summary>
  ''' Width of the widest label from Minimum to Maximum, the ticks and the vertical title.
  ''' </summary>
  Public Sub SetSize(g As Graphics)
    Size = 0
    If Not Visible Then Exit Sub
    Dim t As New ChartText(Chart)
    Dim w As Single
    If Interval > 0 Then
      Dim v As Single = Chart.Minimum
      While v <= Chart.Maximum
        t.Text = v.ToString(Chart.ValueFormat)
        Dim s As SizeF = t.GetSize(g)
        If s.Width > w Then w = s.Width
        v = CSng(Math.Round(v + Interval, 6))
      End While
    End If
    Size = CInt(Math.Ceiling(w)) + LineLength + 2
    If Text IsNot Nothing Then
      t.Text = Text
      t.Vertical = True
      Size = Size + CInt(t.GetSize(g).Width) + 2
    End If
  End Sub
End Class

Public Class ChartLegend
  Public Enum Positions
    None
    Left
    Right
    Top
    Bottom
  End Enum
  Public Position As Positions = Positions.Bottom
  Public SymbolSize As Integer = 10
  Public TextColor As Color = Color.Black
End Class

''' <summary>
''' One series of values, drawn as bars or as a line.
''' </summary>
Public Class ChartRow
  Public Enum Types
    Bar
    Line
    Bars = Bar
    Solid = Line
  End Enum
  Public Enum DatapointShapes
    None
    Round
    Square
    Triangle
    Rhomb
  End Enum
  Public Name As String
  Public Type As Types
  Public ValueColor As Color
  Public BorderColor As Color = Color.DimGray
  Public TextColor As Color = Color.Black
  Public DataPointColor As Color = Color.White
  Public DataPointShape As DatapointShapes = DatapointShapes.Round
  Public LineWidth As Single = 1
  Public ShowValues As Boolean
  Public Vertical As Boolean

  Friend Sub New(Name As String, Type As Types, ValueColor As Color)
    Me.Name = Name
    Me.Type = Type
    Me.ValueColor = ValueColor
  End Sub
End Class

Public Class ChartColumn
  Private Chart As Chart
  Public Name As String
  ''' <summary>
  ''' The axis label; neighbouring columns with equal Text share one label.
  ''' </summary>
  Public Text As String

  Friend Sub New(Chart As Chart, Name As String)
    Me.Chart = Chart
    Me.Name = Name
    Me.Text = Name
  End Sub

  Public ReadOnly Property Index As Integer
    Get
      Return Chart.Columns.IndexOf(Me)
    End Get
  End Property

  Public ReadOnly Property Minimum As Single
    Get
      Dim lo, hi As Single
      GetRange(lo, hi)
      Return lo
    End Get
  End Property

  Public ReadOnly Property Maximum As Single
    Get
      Dim lo, hi As Single
      GetRange(lo, hi)
      Return hi
    End Get
  End Property

  ''' <summary>
  ''' The range the column's values take on screen, zero included, since bars start at zero.
  ''' Stapled bars count with their running sum, as the chart stacks them.
  ''' </summary>
  Private Sub GetRange(ByRef lo As Single, ByRef hi As Single)
    Dim sum As Single
    lo = 0 : hi = 0
    For Each r As ChartRow In Chart.Rows
      Dim v As ChartValue = Chart.Values(Name, r.Name)
      If v IsNot Nothing Then
        Dim y As Single = v.Value
        If Chart.Stapled AndAlso r.Type = ChartRow.Types.Bar Then
          sum = sum + v.Value : y = sum
        End If
        If y < lo Then lo = y
        If y > hi Then hi = y
      End If
    Next
  End Sub
End Class

Public Class ChartColumnCollection
  Implements IEnumerable(Of ChartColumn)
  Private Chart As Chart
  Private List As New List(Of ChartColumn)

  Sub New(Chart As Chart)
    Me.Chart = Chart
  End Sub

  Public Function Add(Name As String) As ChartColumn
    Dim c As New ChartColumn(Chart, Name)
    List.Add(c)
    Return c
  End Function

  ''' <summary>
  ''' The column with that name, or Nothing.
  ''' </summary>
  Default Public ReadOnly Property Item(Name As String) As ChartColumn
    Get
      For Each c As ChartColumn In List
        If c.Name = Name Then Return c
      Next
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property Count As Integer
    Get
      Return List.Count
    End Get
  End Property

  Friend Function IndexOf(c As ChartColumn) As Integer
    Return List.IndexOf(c)
  End Function

  Public Sub Clear()
    List.Clear()
  End Sub

  Public Function GetEnumerator() As IEnumerator(Of ChartColumn) Implements IEnumerable(Of ChartColumn).GetEnumerator
    Return List.GetEnumerator
  End Function

  Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
    Return List.GetEnumerator
  End Function
End Class

Public Class ChartRowCollection
  Implements IEnumerable(Of ChartRow)
  Private Chart As Chart
  Private List As New List(Of ChartRow)
  ''' <summary>
  ''' Colours given to new rows in turn.
  ''' </summary>
  Private Shared Palette As Color() = {Color.SteelBlue, Color.Orange, Color.ForestGreen, Color.Firebrick, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SaddleBrown}

  Sub New(Chart As Chart)
    Me.Chart = Chart
  End Sub

  Public Function Add(Name As String, Type As ChartRow.Types) As ChartRow
    Dim r As New ChartRow(Name, Type, Palette(List.Count Mod Palette.Length))
    List.Add(r)
    Return r
  End Function

  Friend Function Find(Name As String) As ChartRow
    For Each r As ChartRow In List
      If r.Name = Name Then Return r
    Next
    Return Nothing
  End Function

  Public ReadOnly Property Count As Integer
    Get
      Return List.Count
    End Get
  End Property

  Public Sub Clear()
    List.Clear()
  End Sub

  Public Function GetEnumerator() As IEnumerator(Of ChartRow) Implements IEnumerable(Of ChartRow).GetEnumerator
    Return List.GetEnumerator
  End Function

  Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
    Return List.GetEnumerator
  End Function
End Class

Public Class ChartValueCollection
  Implements IEnumerable(Of ChartValue)
  Private Chart As Chart
  Private List As New List(Of ChartValue)

  Sub New(Chart As Chart)
    Me.Chart = Chart
  End Sub

  ''' <summary>
  ''' Column and row must exist. A second value for the same column and row is kept, but the first
  ''' one is the one drawn.
  ''' </summary>
  Public Function Add(ColumnName As String, RowName As String, Value As Single) As ChartValue
    Dim c As ChartColumn = Chart.Columns(ColumnName)
    If c Is Nothing Then Throw New ArgumentException("Column not found: " & ColumnName)
    Dim r As ChartRow = Chart.Rows.Find(RowName)
    If r Is Nothing Then Throw New ArgumentException("Row not found: " & RowName)
    Dim v As New ChartValue(c, r, Value)
    List.Add(v)
    Return v
  End Function

  ''' <summary>
  ''' The value of that column and row, or Nothing.
  ''' </summary>
  Default Public ReadOnly Property Item(ColumnName As String, RowName As String) As ChartValue
    Get
      For Each v As ChartValue In List
        If v.Column.Name = ColumnName AndAlso v.Row.Name = RowName Then Return v
      Next
      Return Nothing
    End Get
  End Property

  Public Sub Clear()
    List.Clear()
  End Sub

  Public Function GetEnumerator() As IEnumerator(Of ChartValue) Implements IEnumerable(Of ChartValue).GetEnumerator
    Return List.GetEnumerator
  End Function

  Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
    Return List.GetEnumerator
  End Function
End Class
