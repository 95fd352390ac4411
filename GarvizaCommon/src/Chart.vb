' Draws a bar and line chart: chart columns are the categories along the x axis, chart rows are
' the series, and each value belongs to one column and one row. Paint passes a rectangle through
' the Draw steps in a fixed order, and the background, border, title and legend steps each trim it
' by reference. The y range is then computed and the axis sizes measured, and the plot area left
' over gets the area fill, the grid, the bars, the lines and finally the axes. CalcValueRange sets
' Minimum, Maximum and YAxis.Interval, which the grid, the axes and GetYPos all read, and the
' Previous dictionary joins line points across columns within one paint. Every painted value keeps
' its bounds, and FindValue tests those bounds for the tooltip and for double-clicks.
Option Compare Text

Public Class Chart
#Region "Public Types"
  ''' <summary>
  ''' Fill gradient types
  ''' </summary>
  Enum FillStyles
    Solid
    VerticalGradient
    HorizontalGradient
    PillarInsideLight
    PillarOutsideLight
    ''' <summary>
    ''' An alias that shares the value of VerticalGradient.
    ''' </summary>
    DarkGradient = VerticalGradient
  End Enum

  ''' <summary>
  ''' Paint event arguments of PaintComplete event.
  ''' </summary>
  Structure PaintCompleteEventArgs
    ''' <summary>
    ''' The graphics device on which chart and legende are painted.
    ''' </summary>
    Dim Graphics As Graphics
    ''' <summary>
    ''' The control rectangle on which chart and legende are painted.
    ''' </summary>
    Dim Rectangle As Rectangle
  End Structure

  ''' <summary>
  ''' Is raised when control is painted completly.
  ''' </summary>
  Event PaintComplete(sender As Chart, e As PaintCompleteEventArgs)

  ''' <summary>
  ''' Paint event arguments for PaintValueBefore and PaintValueAfter events.
  ''' </summary>
  Structure PaintValueEventArgs
    ''' <summary>
    ''' The graphics device on which value will be painted.
    ''' </summary>
    Dim Graphics As Graphics
    ''' <summary>
    ''' The value which will be painted.
    ''' </summary>
    Dim Value As ChartValue
    ''' <summary>
    ''' The text which will be displayed for value. You may modify it 
    ''' in PaintValueBefore event.
    ''' </summary>
    Dim Text As ChartText
  End Structure

  ''' <summary>
  ''' Is raised before value painting is started.
  ''' </summary>
  Event PaintValueBefore(sender As Chart, e As PaintValueEventArgs)

  ''' <summary>
  ''' Is raised after value painting is completed.
  ''' </summary>
  Event PaintValueAfter(sender As Chart, e As PaintValueEventArgs)

  ''' <summary>
  ''' Is raised when double-click occure on a value.
  ''' </summary>
  Event ValueClick(sender As Chart, v As ChartValue)
#End Region

#Region "Public Declaration"
  ''' <summary>
  ''' The number of nested one-pixel outlines DrawBorder draws. Zero draws no border, but BorderGap
  ''' is still applied.
  ''' </summary>
  Public BorderWidth As Integer
  Public BorderColor As Color
  Public BorderGap As Integer
  ''' <summary>
  ''' While AutoRange is on, CalcValueRange overwrites Minimum and Maximum on every paint. When it
  ''' is off, the given values are used unrounded, except with no columns, where they become 0 and
  ''' 1.
  ''' </summary>
  Public Minimum As Single
  Public Maximum As Single
  Public AutoRange As Boolean
  Public Title As ChartText
  Public AreaColor As Color
  Public AreaImage As Image
  Public XAxis As ChartXAxis
  Public YAxis As ChartYAxis
  Public Legend As ChartLegend
  Public ValueFormat As String
  ''' <summary>
  ''' The fraction of each column slot that bars or the line point use. With 0.75, a quarter of the
  ''' slot is left empty, split between both sides.
  ''' </summary>
  Public BarWidth As Single
  ''' <summary>
  ''' When True, a column's bars are stacked on one another instead of placed side by side.
  ''' </summary>
  Public Stapled As Boolean
  Public Shadowed As Boolean
  Public FillStyle As FillStyles
  ''' <summary>
  ''' The side in pixels of a data point marker, which is also the hit box kept for line values.
  ''' </summary>
  Public DataPointSize As Integer
#End Region

#Region "Private Declaration"
  Private _BackColor As Color
  Private _Columns As New ChartColumnCollection(Me)
  Private _Rows As New ChartRowCollection(Me)
  Private _Values As New ChartValueCollection(Me)
  ''' <summary>
  ''' Maps a row name to the point last drawn for that line, so the next column can connect to it.
  ''' </summary>
  Private Previous As New Dictionary(Of String, Point)
#End Region

  Sub New()
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()
    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Clear()
  End Sub

  Private Sub Chart_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    ' Nothing is painted in the designer, so the designer never evaluates the chart data.
    If Not (Me.DesignMode) Then
      Paint(e.Graphics, Me.ClientRectangle)
      RaiseEvent PaintComplete(Me, New PaintCompleteEventArgs With {.Graphics = e.Graphics, .Rectangle = Me.ClientRectangle})
    End If
  End Sub

  Private Sub Chart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    Invalidate()
  End Sub

  Private Sub Chart_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    ' A double-click with the left button is the only click that raises ValueClick, and only when
    ' a painted value lies under the cursor.
    If e.Clicks = 2 And e.Button = Windows.Forms.MouseButtons.Left Then
      Dim v As ChartValue = FindValue(e.X, e.Y)
      If Not (v Is Nothing) Then
        RaiseEvent ValueClick(Me, v)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Holds the last tooltip text, so SetToolTip is called only when the text under the cursor
  ''' changes, not on every mouse move.
  ''' </summary>
  Dim cache As String
  Private Sub Chart_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    If e.Button = Windows.Forms.MouseButtons.None Then
      Dim txt As String = String.Empty
      Dim v As ChartValue = FindValue(e.X, e.Y)
      If Not (v Is Nothing) Then
        txt = v.Row.Name & ": " & v.Value.ToString(ValueFormat)
        If YAxis.Text <> "" Then txt = txt & " " & YAxis.Text
      End If
      ' Moving off every value gives an empty txt, which replaces a shown tip with an empty one.
      If txt <> cache Then
        cache = txt
        Tip.SetToolTip(Me, txt)
      End If
    End If
  End Sub

#Region "Public Properties"
  ''' <summary>
  ''' Shadows the inherited BackColor so DrawBackground can paint with its own copy, while the base
  ''' control is kept in sync. The default of Window matches what Clear sets.
  ''' </summary>
  <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Window")> _
  Public Shadows Property BackColor As Color
    Get
      Return _BackColor
    End Get
    Set(value As Color)
      Me._BackColor = value
      MyBase.BackColor = value
    End Set
  End Property
  Public ReadOnly Property Columns As ChartColumnCollection
    Get
      Return _Columns
    End Get
  End Property

  Public ReadOnly Property Rows As ChartRowCollection
    Get
      Return _Rows
    End Get
  End Property

  Public ReadOnly Property Values As ChartValueCollection
    Get
      Return _Values
    End Get
  End Property
#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Restores every setting to its default and empties all three collections. Title, the axes and
  ''' Legend are replaced by new objects, so references to the old ones no longer affect the chart.
  ''' </summary>
  Public Sub Clear()
    BorderWidth = 0
    BorderColor = Color.Black
    BorderGap = 6
    Minimum = 0
    Maximum = 0
    AutoRange = True
    Title = New ChartText(Me)
    AreaColor = Color.WhiteSmoke
    AreaImage = Nothing
    XAxis = New ChartXAxis(Me)
    YAxis = New ChartYAxis(Me)
    Legend = New ChartLegend
    ValueFormat = Nothing
    BarWidth = 0.75
    Stapled = False
    Shadowed = False
    FillStyle = FillStyles.Solid
    DataPointSize = 6
    _BackColor = SystemColors.Window
    _Columns.Clear()
    _Rows.Clear()
    _Values.Clear()
  End Sub

  ''' <summary>
  ''' Adds columns and rows from Datagridview. First column is used for 
  ''' the value row. Added rows will have ChartRow.Types.Bar as 
  ''' default. 
  ''' </summary>
  Public Sub AddDataGridView(ByVal Dgv As DataGridView)
    ' Grid columns after the first become chart rows, and grid rows become chart columns named by
    ' the formatted first cell. For example, columns Month, Sales, Cost and rows Jan, Feb give
    ' rows Sales and Cost, columns Jan and Feb, and the four values between them.
    Dim col As DataGridViewColumn, dgr As DataGridViewRow, cell As DataGridViewCell
    Dim c As String = Nothing, r As String = Nothing
    For Each col In Dgv.Columns
      If col.Index > 0 AndAlso col.Visible Then Rows.Add(col.HeaderText, ChartRow.Types.Bar)
    Next
    For Each dgr In Dgv.Rows
      If Not (dgr.IsNewRow) Then Columns.Add(CStr(dgr.Cells(0).FormattedValue))
    Next
    ' The cells of a row are visited from index 0 upward, so c holds the row's column name before
    ' any value cell is reached. CSng raises an exception for a cell value it cannot convert.
    For Each dgr In Dgv.Rows
      If Not (dgr.IsNewRow) Then
        For Each cell In dgr.Cells
          If cell.ColumnIndex = 0 Then
            c = CStr(cell.FormattedValue)
          Else
            r = Dgv.Columns(cell.ColumnIndex).HeaderText
            Values.Add(c, r, CSng(cell.Value))
          End If
        Next
      End If
    Next
  End Sub

  ''' <summary>
  ''' Paints the complete chart into the given rectangle.
  ''' </summary>
  Public Shadows Sub Paint(g As Graphics, r As Rectangle)
    ' Width and height are reduced by one pixel so that rectangle outlines, which cover their
    ' right and bottom edges, stay inside the control.
    r.Width = r.Width - 1
    r.Height = r.Height - 1
    DrawBackground(g, r)
    DrawBorder(g, r)
    DrawTitle(g, r)
    ' The legend has to be placed before CalcValueRange, because the number of y steps depends on
    ' the height left over. Both axes have to be sized before the plot area ar can be cut out.
    DrawLegend(g, r)
    CalcValueRange(r)
    YAxis.SetSize(g)
    XAxis.SetSize(g, r)
    Dim ar As New Rectangle(r.X + YAxis.Size, r.Y, r.Width - YAxis.Size, r.Height - XAxis.Size)
    DrawArea(g, ar)
    DrawGrid(g, ar)
    DrawValues(g, ar)
    ' The axes are drawn last, so their ticks and labels lie over the plot area. They take the
    ' full rectangle and find their own strips within it.
    DrawYAxis(g, r)
    DrawXAxis(g, r)
  End Sub

  Private Sub DrawBackground(g As Graphics, r As Rectangle)
    Dim br As New SolidBrush(BackColor)
    g.FillRectangle(br, r)
    br.Dispose()
  End Sub

  ''' <summary>
  ''' Each pass outlines r and moves every side in by one pixel. For example, 0,0,399,299 with
  ''' BorderWidth 2 and BorderGap 6 becomes 2,2,395,295 after the loop and 8,8,383,283 after
  ''' Inflate.
  ''' </summary>
  Private Sub DrawBorder(g As Graphics, ByRef r As Rectangle)
    If BorderWidth > 0 Then
      Dim p As New Pen(BorderColor)
      For i As Integer = 1 To BorderWidth
        g.DrawRectangle(p, r)
        r.X = r.X + 1 : r.Y = r.Y + 1
        r.Width = r.Width - 2 : r.Height = r.Height - 2
      Next
      p.Dispose()
    End If
    r.Inflate(-BorderGap, -BorderGap)
  End Sub

  Private Sub DrawTitle(g As Graphics, ByRef r As Rectangle)
    Dim d As Integer
    ' Without a title, half of a line of the control font is still reserved as a top margin.
    If Title.Text Is Nothing Then
      d = CInt(g.MeasureString("X", Font).Height / 2)
      r.Y = r.Y + d
      r.Height = r.Height - d
    Else
      Dim t As Rectangle = r
      t.Height = CInt(Title.GetSize(g).Height)
      Title.Paint(g, t)
      ' The extra pixel leaves a one-pixel gap between the title and what follows.
      t.Height = t.Height + 1
      r.Y = r.Y + t.Height
      r.Height = r.Height - t.Height
    End If
  End Sub

  Private Sub DrawLegend(g As Graphics, ByRef r As Rectangle)
    Dim ItemHeight As Integer, t As Rectangle, ItemWidth As Integer
    ' Finds the widest and the tallest item, so all items share one size. Height is the text
    ' height, or the symbol size if that is larger, plus 8. Width is the text width plus a 4-pixel
    ' margin, the symbol, and 8.
    For Each l As ChartRow In Rows
      Dim s As SizeF = g.MeasureString(l.Name, Me.Font)
      If s.Height < Legend.SymbolSize Then s.Height = Legend.SymbolSize
      s.Height = s.Height + 8
      s.Width = s.Width + (4 + Legend.SymbolSize + 8)
      If ItemWidth < s.Width Then ItemWidth = CInt(s.Width)
      If ItemHeight < s.Height Then ItemHeight = CInt(s.Height)
    Next
    t = r
    ' Cuts a strip of one item's width or height from the chosen side. r loses the strip plus one
    ' pixel of gap.
    Select Case Legend.Position
      Case ChartLegend.Positions.Left
        t.Width = ItemWidth : ItemWidth = ItemWidth + 1
        r.X = r.X + ItemWidth : r.Width = r.Width - ItemWidth
      Case ChartLegend.Positions.Right
        t.X = r.Right - ItemWidth : t.Width = ItemWidth : ItemWidth = ItemWidth + 1
        r.Width = r.Width - ItemWidth
      Case ChartLegend.Positions.Top
        t.Height = ItemHeight : ItemHeight = ItemHeight + 1
        r.Y = r.Y + ItemHeight : r.Height = r.Height - ItemHeight
      Case ChartLegend.Positions.Bottom
        t.Y = r.Bottom - ItemHeight : t.Height = ItemHeight : ItemHeight = ItemHeight + 1
        r.Height = r.Height - ItemHeight
    End Select
    Select Case Legend.Position
      Case ChartLegend.Positions.Left, ChartLegend.Positions.Right
        ' If the items do not fit along the strip, they are shrunk to share it evenly. With no
        ' rows, the product is zero, so nothing is divided.
        If ItemHeight * Rows.Count > r.Height Then ItemHeight = CInt(r.Height / Rows.Count)
        ' Centres the block of items on the strip. For example, a strip at y 50 with height 200
        ' and 3 items of 24 starts at 50 + 100 - 36 = 114.
        Dim y As Single = CSng(t.Y + t.Height / 2 - Rows.Count * ItemHeight / 2)
        For Each l As ChartRow In Rows
          Dim lr As New Rectangle(t.X, CInt(y), t.Width, ItemHeight)
          DrawLegendItem(g, lr, l)
          y = y + ItemHeight
        Next
      Case ChartLegend.Positions.Top, ChartLegend.Positions.Bottom
        If ItemWidth * Rows.Count > r.Width Then ItemWidth = CInt(r.Width / Rows.Count)
        Dim x As Single = CSng(t.X + t.Width / 2 - Rows.Count * ItemWidth / 2)
        For Each l As ChartRow In Rows
          Dim lr As New Rectangle(CInt(x), t.Y, ItemWidth, t.Height)
          DrawLegendItem(g, lr, l)
          x = x + ItemWidth
        Next
    End Select
  End Sub

  Private Sub DrawLegendItem(g As Graphics, r As Rectangle, Row As ChartRow)
    Dim center As Integer = r.Y + r.Height \ 2
    Dim vr As New Rectangle(r.X + 4, center - Legend.SymbolSize \ 2, Legend.SymbolSize, Legend.SymbolSize)
    ' A bar row shows a filled box in its colours. A line row shows a short line with its data
    ' point marker in the middle.
    Select Case Row.Type
      Case ChartRow.Types.Bar
        Dim t As New ChartText(Me)
        t.FillColor = Row.ValueColor
        t.BorderColor = Row.BorderColor
        t.LineWidth = Row.LineWidth
        t.Paint(g, vr)
      Case ChartRow.Types.Line
        Dim p As New Pen(Row.ValueColor, Row.LineWidth)
        g.DrawLine(p, r.X + 4, center, r.X + 4 + Legend.SymbolSize, center)
        p.Dispose()
        DrawPoint(g, New Point(CInt(r.X + 4 + Legend.SymbolSize / 2), center), Row)
    End Select
    Dim xr As Rectangle = r
    ' The row name starts after the 4-pixel margin, the symbol and a further 4 pixels.
    xr.X = xr.X + (4 + Legend.SymbolSize + 4) : xr.Width = xr.Width - (4 + Legend.SymbolSize + 4)
    Dim t2 As New ChartText(Me)
    t2.Text = Row.Name
    t2.Alignment = StringAlignment.Near
    t2.TextColor = Legend.TextColor
    t2.Paint(g, xr)
  End Sub

  Private Sub DrawArea(g As Graphics, ByRef r As Rectangle)
    If AreaImage Is Nothing Then
      Dim br As New SolidBrush(AreaColor)
      g.FillRectangle(br, r)
      br.Dispose()
    Else
      ' The image is stretched to fill the whole plot area.
      g.DrawImage(AreaImage, r)
    End If
  End Sub

  Private Sub DrawGrid(g As Graphics, ByRef r As Rectangle)
    Dim p As Pen
    If XAxis.GridColor <> Color.Transparent Then
      p = New Pen(XAxis.GridColor)
      g.DrawLine(p, r.X, r.Y, r.X, r.Bottom)
      ' Each column gets an equal share of the width, so with width 300 and 3 columns, lines fall
      ' at 100, 200 and 300 from the left edge.
      Dim d As Single = CSng(r.Width / Columns.Count)
      For Each c As ChartColumn In Columns
        Dim x As Integer = CInt(r.X + d * (c.Index + 1))
        ' A line is drawn only where the next column's Text differs, so neighbouring columns with
        ' the same label form one group. Option Compare Text makes this comparison
        ' case-insensitive.
        If c.Index = Columns.Count - 1 OrElse c.Text <> NextColumn(c).Text Then
          g.DrawLine(p, x, r.Y, x, r.Bottom)
        End If
      Next
      p.Dispose()
    End If
    If YAxis.GridColor <> Color.Transparent Then
      p = New Pen(YAxis.GridColor)
      Dim v As Single = Minimum
      ' Horizontal lines run from Minimum to Maximum in steps of YAxis.Interval. CalcValueRange
      ' makes both ends multiples of that step, so the last line lands on Maximum.
      While v <= Maximum
        Dim y As Integer = CInt(r.Bottom - r.Height * (v - Minimum) / (Maximum - Minimum))
        ' The zero line takes the y axis line colour so that it stands out as the baseline.
        If v = 0 Then
          Dim p0 As New Pen(YAxis.LineColor)
          g.DrawLine(p0, r.X, y, r.Right, y)
          p0.Dispose()
        Else
          g.DrawLine(p, r.X, y, r.Right, y)
        End If
        ' Rounding to six decimals stops float error from piling up, such as steps of 0.1 drifting
        ' past Maximum and losing the top line.
        v = CSng(Math.Round(v + YAxis.Interval, 6))
      End While
      p.Dispose()
    End If
  End Sub

  Private Sub DrawValues(g As Graphics, ByRef r As Rectangle)
    Dim ColumnWidth As Single = CSng(r.Width / Columns.Count)
    ' Previous maps row names to the last point drawn. Emptying it for each paint keeps the first
    ' column from joining the last point of the paint before.
    Previous.Clear()
    ' Each column draws the bars and lines of every row, so the columns are walked once.
    For Each c As ChartColumn In Columns
      Dim x As Integer = CInt(r.X + (ColumnWidth * c.Index))
      Dim vr As New Rectangle(x, r.Y, CInt(ColumnWidth), r.Height)
      ' Narrows the slot to BarWidth and centres it. With a column width of 100 and BarWidth 0.75,
      ' delta is 25 and the slot is 75 wide, starting 12 pixels in, because CInt rounds 12.5 to
      ' even.
      Dim delta As Integer = CInt(vr.Width * (1 - BarWidth))
      vr.Width = vr.Width - delta : vr.X = CInt(vr.X + delta / 2)
      If Stapled Then
        DrawBarsStapled(g, vr, c.Name)
      Else
        DrawBarsBeside(g, vr, c.Name)
      End If
      ' Lines are drawn after the bars so that they lie on top.
      DrawLines(g, vr, c.Name)
    Next
  End Sub

  Private Sub DrawBarsStapled(g As Graphics, r As Rectangle, ColumnName As String)
    ' v holds the running total, starting at zero. Each bar spans from the total before its value
    ' to the total after it, so a negative value reaches downward from the current top.
    Dim v As Single
    For Each row As ChartRow In Rows
      If row.Type = ChartRow.Types.Bar Then
        Dim vc As ChartValue = Values(ColumnName, row.Name)
        If Not (vc Is Nothing) Then
          Dim y1 As Integer = GetYPos(v, r)
          v = v + vc.Value
          Dim y2 As Integer = GetYPos(v, r)
          ' Swapping keeps the bar height positive, whichever way the value points.
          If y2 < y1 Then Swap(y2, y1)
          Dim vr As New Rectangle(r.X, y1, r.Width, y2 - y1)
          DrawBar(g, vr, vc)
        End If
      End If
    Next
  End Sub

  Private Sub DrawBarsBeside(g As Graphics, r As Rectangle, ColumnName As String)
    Dim n As Integer, vr As Rectangle
    For Each row As ChartRow In Rows
      ' Counts the bar rows, and the slot is split into that many equal parts.
      If row.Type = ChartRow.Types.Bar Then n = n + 1
    Next
    Dim d As Single = CSng(r.Width / n)
    For Each row As ChartRow In Rows
      If row.Type = ChartRow.Types.Bar Then
        Dim v As ChartValue = Values(ColumnName, row.Name)
        If Not (v Is Nothing) Then
          ' Side-by-side bars always start at zero, which GetYPos clamps to the bottom edge when
          ' Minimum is above zero.
          Dim y1 As Integer = GetYPos(0, r)
          Dim y2 As Integer = GetYPos(v.Value, r)
          If y2 < y1 Then Swap(y2, y1)
          vr = New Rectangle(r.X, y1, CInt(d), y2 - y1)
          DrawBar(g, vr, v)
          ' The next bar starts at this bar's right edge, and only drawn bars move it, so a row
          ' with no value in this column leaves no gap.
          r.X = vr.Right
        End If
      End If
    Next
  End Sub

  Private Sub DrawLines(g As Graphics, r As Rectangle, ColumnName As String)
    ' Anti-aliasing is on only while the lines are drawn and is reset for the bars and text that
    ' follow.
    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
    For Each row As ChartRow In Rows
      If row.Type = ChartRow.Types.Line Then
        Dim v As ChartValue = Values(ColumnName, row.Name)
        If Not (v Is Nothing) Then
          Dim y As Integer = GetYPos(v.Value, r)
          ' A line point sits at the horizontal centre of the column's bar slot.
          Dim p As Point = New Point(CInt(r.X + r.Width / 2), y)
          DrawLine(g, p, v)
        End If
      End If
    Next
    g.SmoothingMode = Drawing2D.SmoothingMode.Default
  End Sub

  Private Sub DrawYAxis(g As Graphics, ByRef r As Rectangle)
    If YAxis.Visible Then
      ' The axis strip is the left band of YAxis.Size, cut above the x axis band so that its
      ' height matches the plot area.
      Dim tr As New Rectangle(r.X, r.Y, YAxis.Size, r.Height - XAxis.Size)
      Dim txt As New ChartText(Me)
      txt.TextColor = YAxis.TextColor
      Dim p As New Pen(YAxis.LineColor)
      g.DrawLine(p, tr.Right, tr.Y, tr.Right, tr.Bottom)
      Dim v As Single = Minimum
      Dim ValueWidth As Integer
      Dim rt As New Rectangle
      While v <= Maximum
        ' Uses the same mapping as the grid, so each tick and label lines up with its grid line.
        Dim y As Integer = CInt(tr.Bottom - tr.Height * (v - Minimum) / (Maximum - Minimum))
        g.DrawLine(p, tr.Right, y, tr.Right - YAxis.LineLength, y)
        txt.Text = v.ToString(ValueFormat)
        Dim s As SizeF = txt.GetSize(g)
        rt.Y = CInt(y - s.Height / 2)
        rt.X = CInt(tr.Right - YAxis.LineLength - s.Width)
        rt.Width = CInt(s.Width) : rt.Height = CInt(s.Height)
        txt.Paint(g, rt)
        ' ValueWidth keeps the widest label, so the vertical axis title gets only the width left
        ' to the left of the labels and ticks.
        If s.Width > ValueWidth Then ValueWidth = CInt(s.Width)
        v = CSng(Math.Round(v + YAxis.Interval, 6))
      End While
      If YAxis.Text IsNot Nothing Then
        rt.X = tr.X : rt.Y = tr.Y : rt.Height = tr.Height
        rt.Width = tr.Width - ValueWidth - YAxis.LineLength
        txt.Text = YAxis.Text
        txt.Vertical = True
        txt.Paint(g, rt)
      End If
      p.Dispose()
    End If
  End Sub

  Private Sub DrawXAxis(g As Graphics, ByRef r As Rectangle)
    If XAxis.Visible Then
      ' The axis strip is the bottom band of XAxis.Size, to the right of the y axis band.
      Dim tr As New Rectangle(r.X + YAxis.Size, r.Bottom - XAxis.Size, r.Width - YAxis.Size, XAxis.Size)
      Dim p As New Pen(XAxis.LineColor)
      g.DrawLine(p, tr.X, tr.Y, tr.Right, tr.Y)
      Dim t As New ChartText(Me)
      t.TextColor = XAxis.TextColor
      If XAxis.Text IsNot Nothing Then
        t.Text = XAxis.Text
        Dim s As SizeF = t.GetSize(g)
        Dim h As Integer = CInt(s.Height)
        Dim tt As New Rectangle(tr.X, tr.Bottom - h, tr.Width, h)
        t.Paint(g, tt)
        ' The axis title takes the bottom of the strip, and the labels get the height above it.
        tr.Height = tr.Height - (tt.Height - 1)
      End If
      t.Vertical = XAxis.Vertical
      Dim d As Single = CSng(tr.Width / Columns.Count)
      Dim cr As New RectangleF(tr.X, tr.Y, d, tr.Height)
      Dim lp As Integer = tr.X
      Dim dx As Integer = XAxis.LineLength \ 2
      ' NextColumn walks the collection on each call, so this loop grows with the square of the
      ' column count.
      For Each c As ChartColumn In Columns
        ' lp is the left edge of the current group of columns with equal Text. When a group ends,
        ' its label spans from lp to this column's right edge and gets ticks at both ends. For
        ' example, texts A, A, B with d = 100 give a label from 0 to 200 and another from 200 to
        ' 300.
        If NextColumn(c) Is Nothing OrElse NextColumn(c).Text <> c.Text Then
          cr.X = tr.X + d * c.Index
          ' Labels start half a tick length below the axis line.
          Dim r2 As New Rectangle(lp, CInt(cr.Y + dx), CInt(cr.Right - lp), CInt(cr.Height - dx))
          t.Text = c.Text
          t.Paint(g, r2)
          g.DrawLine(p, CSng(lp), cr.Y, CSng(lp), cr.Y + XAxis.LineLength)
          lp = CInt(tr.X + d * (c.Index + 1))
          g.DrawLine(p, CSng(lp), cr.Y, CSng(lp), cr.Y + XAxis.LineLength)
        End If
      Next
      r.Height = r.Height - (tr.Height + 1)
      p.Dispose()
    End If
  End Sub

  Private Sub DrawBar(g As Graphics, r As Rectangle, v As ChartValue)
    Dim args As PaintValueEventArgs
    args.Graphics = g
    args.Value = v
    args.Text = New ChartText(Me)
    args.Text.FillColor = v.Row.ValueColor
    args.Text.BorderColor = v.Row.BorderColor
    args.Text.LineWidth = v.Row.LineWidth
    ' The value text is filled in only when the row shows values. PaintValueBefore handlers see
    ' the ChartText before it is painted.
    If v.Row.ShowValues Then
      args.Text.Vertical = v.Row.Vertical
      args.Text.TextColor = v.Row.TextColor
      args.Text.Text = v.Value.ToString(ValueFormat)
    End If
    RaiseEvent PaintValueBefore(Me, args)
    args.Text.Paint(g, r)
    ' The bounds are stored so that FindValue can hit-test this bar until the next paint.
    v._Bounds = r
    RaiseEvent PaintValueAfter(Me, args)
  End Sub

  ''' <summary>
  ''' Draws a line to previous value. If value has no previous value, a single 
  ''' point will be drawn. If shadowing is enabled a second line (shadow) will 
  ''' be drawn with a 1 pixel offset.
  ''' </summary>
  Private Sub DrawLine(g As Graphics, p1 As Point, v As ChartValue)
    Dim a As PaintValueEventArgs
    ' With no earlier point for this row in the current paint, only a marker is drawn.
    Dim HasPrevious As Boolean = Previous.ContainsKey(v.Row.Name)
    If HasPrevious Then
      Dim p2 As Point = Previous(v.Row.Name)
      If Shadowed Then
        ' Shadow
        Static sp As Pen = New Pen(Color.FromArgb(&H80, &HA0, &HA0, &HA0))
        sp.Width = v.Row.LineWidth
        sp.EndCap = Drawing2D.LineCap.Round : sp.StartCap = Drawing2D.LineCap.Round
        ' The shadow is offset by two-thirds of the line width, so a width of 3 gives 2 pixels
        ' right and down.
        Dim d As Integer = CInt(sp.Width * 0.66)
        g.DrawLine(sp, p1.X + d, p1.Y + d, p2.X + d, p2.Y + d)
      End If
      ' Line
      Dim lp As New Pen(v.Row.ValueColor, v.Row.LineWidth)
      g.DrawLine(lp, p1, p2)
      lp.Dispose()
      ' Point
      DrawPoint(g, p2, v.Row)
    End If
    ' Point
    DrawPoint(g, p1, v.Row)
    ' Value
    If v.Row.ShowValues Then
      Dim txt As New ChartText(Me)
      txt.Vertical = v.Row.Vertical
      txt.TextColor = v.Row.TextColor
      txt.Text = v.Value.ToString(ValueFormat)
      Dim s As SizeF = txt.GetSize(g)
      ' The label is centred on the point and placed one marker size above it. The integer
      ' division rounds down, so a width of 31 shifts it left by 15.
      Dim r As New Rectangle(CInt(p1.X - CLng(s.Width) \ 2), CInt(p1.Y - DataPointSize - s.Height), CInt(s.Width), CInt(s.Height))
      txt.Paint(g, r)
    End If
    ' The hit box for a line value is the marker square centred on the point.
    With v
      ._Bounds.X = CInt(p1.X - DataPointSize / 2)
      ._Bounds.Y = CInt(p1.Y - DataPointSize / 2)
      ._Bounds.Width = DataPointSize
      ._Bounds.Height = DataPointSize
    End With
    If HasPrevious Then
      Previous(v.Row.Name) = p1 ' update
    Else
      Previous.Add(v.Row.Name, p1) ' add
    End If
    ' Line values raise only PaintValueAfter, with no Text set in the arguments.
    a.Graphics = g
    a.Value = v
    RaiseEvent PaintValueAfter(Me, a)
  End Sub

  Private Sub DrawPoint(g As Graphics, p As Point, r As ChartRow)
    If r.DataPointShape <> ChartRow.DatapointShapes.None Then
      Dim fb As SolidBrush
      Dim p2 As New Pen(r.BorderColor)
      fb = New SolidBrush(r.DataPointColor)
      ' The marker square is centred on p. With DataPointSize 6 at (100, 50), it is 97, 47, 6, 6.
      Dim rt As New Rectangle(CInt(p.X - DataPointSize / 2), CInt(p.Y - DataPointSize / 2), DataPointSize, DataPointSize)
      Select Case r.DataPointShape
        Case ChartRow.DatapointShapes.Round
          g.FillEllipse(fb, rt)
          g.DrawEllipse(p2, rt)
        Case ChartRow.DatapointShapes.Square
          g.FillRectangle(fb, rt)
          g.DrawRectangle(p2, rt)
        Case ChartRow.DatapointShapes.Triangle
          Dim sp(2) As Point
          sp(0).X = rt.X + rt.Width \ 2                  '  *
          sp(0).Y = rt.Y                                 ' * *
          sp(1).X = rt.Right                             '* * *
          sp(1).Y = rt.Bottom
          sp(2).X = rt.X
          sp(2).Y = rt.Bottom
          g.FillPolygon(fb, sp)
          g.DrawPolygon(p2, sp)
        Case ChartRow.DatapointShapes.Rhomb
          Dim rp(3) As Point
          rp(0).X = rt.X + rt.Width \ 2                  '  *
          rp(0).Y = rt.Y                                 ' * *
          rp(1).X = rt.Right                             '  *
          rp(1).Y = rt.Y + rt.Height \ 2
          rp(2).X = rt.X + rt.Width \ 2
          rp(2).Y = rt.Bottom
          rp(3).X = rt.X
          rp(3).Y = rt.Y + rt.Height \ 2
          g.FillPolygon(fb, rp)
          g.DrawPolygon(p2, rp)
      End Select
      p2.Dispose() : fb.Dispose()
    End If
  End Sub

  Private Sub CalcValueRange(r As Rectangle)
    ' Picks the number of y steps from the height left after the title and legend. Up to 50 gives
    ' 1, up to 100 gives 2, up to 500 gives 5, and any other height, including a negative one,
    ' gives 10.
    Dim h As Integer = r.Height, StepCount As Integer
    If h >= 0 AndAlso h <= 50 Then
      StepCount = 1
    ElseIf h >= 0 AndAlso h <= 100 Then
      StepCount = 2
    ElseIf h >= 100 AndAlso h <= 500 Then
      StepCount = 5
    Else
      StepCount = 10
    End If
    If Columns.Count = 0 Then
      Minimum = 0 : Maximum = 1
    ElseIf AutoRange Then
      ' Starts from the widest possible values, so the first column sets both ends.
      Minimum = Single.MaxValue : Maximum = Single.MinValue
      For Each c As ChartColumn In Columns
        If c.Minimum < Minimum Then Minimum = c.Minimum
        If c.Maximum > Maximum Then Maximum = c.Maximum
      Next
      ' Equal ends would give a zero range, which every y mapping divides by.
      If Maximum = Minimum Then Maximum = Minimum + 1 ' avoid division by zero
    End If
    Dim StepValue As Single = (Maximum - Minimum) / StepCount
    StepValue = RoundStepValue(StepValue)
    YAxis.Interval = StepValue
    If AutoRange Then
      ' RoundUp rounds away from zero, so both ends move outward to multiples of the step. For
      ' example, Minimum -3, Maximum 42 and height 300 give 5 steps of 9, which rounds to 10, so
      ' the range becomes -10 to 50.
      Minimum = RoundUp(Minimum, StepValue)
      Maximum = RoundUp(Maximum, StepValue)
    End If
  End Sub

  Private Function GetYPos(Value As Single, r As Rectangle) As Integer
    ' Values outside the range are clamped to the edges. Inside it the mapping is linear, so with
    ' -10 to 50, a bottom of 300 and a height of 240, the value 20 maps to 300 - 240 * 30 / 60 =
    ' 180.
    If Value < Minimum OrElse Value = Single.NegativeInfinity Then
      Return r.Bottom
    ElseIf Value > Maximum OrElse Value = Single.PositiveInfinity Then
      Return r.Top
    Else
      Return CInt(r.Bottom - r.Height * (Value - Minimum) / (Maximum - Minimum))
    End If
  End Function

  Private Function RoundUp(ByVal Value As Single, ByVal StepValue As Single) As Single
    Dim IsNegative As Boolean
    ' Rounds the magnitude up and restores the sign, so RoundUp(-3, 10) gives -10 and RoundUp(42,
    ' 10) gives 50.
    If Value < 0 Then IsNegative = True : Value = Value * -1
    RoundUp = Int(Value / StepValue) * StepValue
    If RoundUp < Value Then RoundUp = RoundUp + StepValue
    If IsNegative Then RoundUp = RoundUp * -1
  End Function

  Private Function RoundStepValue(Value As Single) As Single
    ' A zero step would never leave the scaling loops, so it is replaced by 1.
    If Value = 0 Then Return 1
    Dim Exponent As Integer
    ' Scales the value into the range 1 to 10 while counting powers of ten. It then picks 2.5, 5
    ' or 10 and scales back. For example, 0.37 becomes 3.7, then 5, then 0.5, and 1234 becomes
    ' 1.234, then 2.5, then 2500.
    While Value > 10
      Value = Value / 10 : Exponent = Exponent - 1
    End While
    While Value < 1
      Value = Value * 10 : Exponent = Exponent + 1
    End While
    ' A value of exactly 2.5 matches the first case and stays 2.5.
    Select Case Value
      Case 1 To 2.5 : Value = 2.5
      Case 2.5 To 5 : Value = 5
      Case Else : Value = 10
    End Select
    While Exponent > 0
      Value = Value / 10 : Exponent = Exponent - 1
    End While
    While Exponent < 0
      Value = Value * 10 : Exponent = Exponent + 1
    End While
    RoundStepValue = Value
  End Function

  ''' <summary>
  ''' The parameter hides the Previous dictionary within this function. It returns the column after
  ''' the given one in collection order, or Nothing when that column is last or is not found.
  ''' </summary>
  Private Function NextColumn(ByVal Previous As ChartColumn) As ChartColumn
    Dim FoundPrevious As Boolean
    For Each c As ChartColumn In Columns
      If c Is Previous Then
        FoundPrevious = True
      ElseIf FoundPrevious Then
        Return c
      End If
    Next
    Return Nothing
  End Function

  Private Sub Swap(ByRef a As Integer, ByRef b As Integer)
    Dim t As Integer = a : a = b : b = t
  End Sub

  Private Function FindValue(x As Integer, y As Integer) As ChartValue
    ' Bounds are those of the last paint, and edges count as inside. Neighbouring stacked bars
    ' share an edge, so the value that comes first in the collection wins there.
    For Each v As ChartValue In Values
      If x >= v._Bounds.X AndAlso x <= v._Bounds.Right AndAlso _
         y >= v._Bounds.Y AndAlso y <= v._Bounds.Bottom Then
        Return v
      End If
    Next
    Return Nothing
  End Function

#End Region

End Class
