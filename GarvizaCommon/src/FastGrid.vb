Option Compare Text

Imports System.ComponentModel

''' <summary>
''' A list grid: a header of columns (a click sorts, a dragged border sizes) over rows of text,
''' numbers, dates and images, with a current row and one or many selected rows, moved by mouse
''' and keys. The form's KeyDown runs first; a key it marks Handled is left alone here.
''' </summary>
Public Class FastGrid
    Inherits ThemedControl

#Region "Public Types"
    ''' <summary>The kind of a column's values. The names of each group are the same kind.</summary>
    Public Enum Types
        [Text] = 0
        [String] = 0
        str = 0
        [Value] = 1
        Number = 1
        [Decimal] = 1
        int = 1
        Image = 2
        [Date] = 3
    End Enum

    Public Enum GridStyles
        None
        ''' <summary>A line under each row.</summary>
        StyleLine
    End Enum

    Public Class Column
        Friend _Grid As FastGrid
        Private _Text As String
        Private _Width As Integer
        Private _Format As Formats

        Friend Sub New(ByVal Grid As FastGrid, ByVal Name As String, ByVal Type As Types, ByVal Width As Integer, ByVal Index As Integer)
            _Grid = Grid
            Me.Name = Name
            Me.Type = Type
            Me.Index = Index
            _Text = Name
            _Width = Width
        End Sub

        Public ReadOnly Property Name() As String
        Public ReadOnly Property Type() As Types
        Public ReadOnly Property Index() As Integer

        ''' <summary>The header text; the name until set.</summary>
        Public Property Text() As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                _Text = value
                _Grid.Invalidate()
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return _Width
            End Get
            Set(ByVal value As Integer)
                _Width = Math.Max(MinimumWidth, value)
                _Grid.Changed()
            End Set
        End Property

        ''' <summary>How the values show; with None they show by the column's Type.</summary>
        Public Property Format() As Formats
            Get
                Return _Format
            End Get
            Set(ByVal value As Formats)
                _Format = value
                _Grid.Invalidate()
            End Set
        End Property

        ''' <summary>The cell text of a value: Size as "2,048 KB", DateTime as date and time,
        ''' numbers grouped, dates as the short date. An empty date shows nothing.</summary>
        Friend Function FormatValue(ByVal Value As Object) As String
            If Value Is Nothing Then Return String.Empty
            Select Case _Format
                Case Formats.Size
                    If IsNumeric(Value) Then Return CDbl(Value).ToString("#,#0 KB")
                Case Formats.DateTime
                    If TypeOf Value Is Date Then
                        If CDate(Value) = Nothing Then Return String.Empty
                        Return CDate(Value).ToShortDateString & " " & CDate(Value).ToShortTimeString
                    End If
            End Select
            Select Case Type
                Case Types.Value
                    If IsNumeric(Value) Then Return CDbl(Value).ToString("#,0.##")
                Case Types.Date
                    If TypeOf Value Is Date Then
                        If CDate(Value) = Nothing Then Return String.Empty
                        Return CDate(Value).ToShortDateString
                    End If
            End Select
            Return Value.ToString
        End Function

        ''' <summary>Sort order of two values: empty cells first, then by number, date or text
        ''' (ignoring case) as the Type says. Images only part from empty cells.</summary>
        Friend Function Compare(ByVal a As Object, ByVal b As Object) As Integer
            If a Is Nothing OrElse b Is Nothing Then Return (a IsNot Nothing).CompareTo(b IsNot Nothing)
            Select Case Type
                Case Types.Value
                    If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a).CompareTo(CDbl(b))
                Case Types.Date
                    If TypeOf a Is Date AndAlso TypeOf b Is Date Then Return CDate(a).CompareTo(CDate(b))
                Case Types.Image
                    Return 0
            End Select
            Return String.Compare(a.ToString, b.ToString, StringComparison.CurrentCultureIgnoreCase)
        End Function
    End Class

    Public Class ColumnCollection
        Private ReadOnly _Grid As FastGrid
        Friend ReadOnly List As New List(Of Column)

        Friend Sub New(ByVal Grid As FastGrid)
            _Grid = Grid
        End Sub

        Public Function Add(ByVal Name As String, Optional ByVal Type As Types = Types.Text, Optional ByVal Width As Integer = 100) As Column
            Dim C As New Column(_Grid, Name, Type, Width, List.Count)
            List.Add(C)
            _Grid.Changed()
            Return C
        End Function

        ''' <summary>Removes every column, and the rows with them, since their values go by column.</summary>
        Public Sub Clear()
            _Grid.Rows.Clear()
            List.Clear()
            _Grid._SortColumn = Nothing
            _Grid.Changed()
        End Sub

        ''' <summary>The width of each column, in column order. Set from a shorter or longer list,
        ''' only the columns both have change; Nothing changes none.</summary>
        Public Property Widths() As Integer()
            Get
                Return List.ConvertAll(Function(C) C.Width).ToArray
            End Get
            Set(ByVal value As Integer())
                If value Is Nothing Then Return
                For i As Integer = 0 To Math.Min(value.Length, List.Count) - 1
                    List(i).Width = value(i)
                Next
            End Set
        End Property

        ''' <summary>The index of the named column (ignoring case); with Must, a missing column
        ''' throws, else it gives -1.</summary>
        Friend Function IndexOf(ByVal Name As String, Optional ByVal Must As Boolean = True) As Integer
            For Each C As Column In List
                If String.Equals(C.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return C.Index
            Next
            If Must Then Throw New ArgumentException("The grid has no column """ & Name & """.", "Name")
            Return -1
        End Function

        Friend ReadOnly Property TotalWidth() As Integer
            Get
                Dim Total As Integer
                For Each C As Column In List
                    Total += C.Width
                Next
                Return Total
            End Get
        End Property
    End Class

    Public Class Row
        Public Enum Positions
            ''' <summary>Scrolls as little as makes the row visible.</summary>
            Nearest
            ''' <summary>Scrolls the row to the middle of the view.</summary>
            Center
        End Enum

        Private ReadOnly _Columns As ColumnCollection
        Friend _Grid As FastGrid
        Friend _Index As Integer = -1
        Public Selected As Boolean
        Private _Values As Object() = New Object() {}
        Private _ForeColor As Color = Color.Empty

        Friend Sub New(ByVal Columns As ColumnCollection)
            _Columns = Columns
        End Sub

        Public Property Tag() As Object

        Public Property Value(ByVal ColumnName As String) As Object
            Get
                Return GetValue(_Columns.IndexOf(ColumnName))
            End Get
            Set(ByVal value As Object)
                SetValue(_Columns.IndexOf(ColumnName), value)
            End Set
        End Property

        Friend Function GetValue(ByVal Index As Integer) As Object
            If Index < _Values.Length Then Return _Values(Index)
            Return Nothing
        End Function

        Friend Sub SetValue(ByVal Index As Integer, ByVal value As Object)
            If Index >= _Values.Length Then ReDim Preserve _Values(Index)
            _Values(Index) = value
            If _Grid IsNot Nothing Then _Grid.Invalidate()
        End Sub

        ''' <summary>The text colour; Color.Empty takes the grid's.</summary>
        Public Property ForeColor() As Color
            Get
                Return _ForeColor
            End Get
            Set(ByVal value As Color)
                _ForeColor = value
                If _Grid IsNot Nothing Then _Grid.Invalidate()
            End Set
        End Property

        ''' <summary>The position in the grid as shown (after sorting); -1 once removed.</summary>
        Public ReadOnly Property Index() As Integer
            Get
                Return _Index
            End Get
        End Property

        Public Sub Remove()
            If _Grid IsNot Nothing Then _Grid._Rows.Remove(Me)
        End Sub

        Public Sub EnsureVisible(Optional ByVal Position As Positions = Positions.Nearest)
            If _Grid Is Nothing Then Return
            Dim Page As Integer = _Grid.PageRows
            If Position = Positions.Center Then
                _Grid.TopIndex = _Index - Page \ 2
            ElseIf _Index < _Grid.TopIndex Then
                _Grid.TopIndex = _Index
            ElseIf _Index >= _Grid.TopIndex + Page Then
                _Grid.TopIndex = _Index - Page + 1
            End If
        End Sub
    End Class

    Public Class RowCollection
        Implements IEnumerable(Of Row)

        Private ReadOnly _Grid As FastGrid
        Friend ReadOnly List As New List(Of Row)

        Friend Sub New(ByVal Grid As FastGrid)
            _Grid = Grid
        End Sub

        ''' <summary>Adds a row at the end, its values in column order.</summary>
        Public Function Add(ByVal ParamArray Values As Object()) As Row
            Dim R As New Row(_Grid._Columns)
            For i As Integer = 0 To Values.Length - 1
                R.SetValue(i, Values(i))
            Next
            R._Grid = _Grid
            R._Index = List.Count
            List.Add(R)
            _Grid.Changed()
            Return R
        End Function

        Public Sub Clear()
            For Each R As Row In List
                Detach(R)
            Next
            List.Clear()
            _Grid.RowRemoved(Nothing)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Row
            Get
                Return List(Index)
            End Get
        End Property

        Friend Sub Remove(ByVal R As Row)
            List.RemoveAt(R._Index)
            Renumber(R._Index)
            Detach(R)
            _Grid.RowRemoved(R)
        End Sub

        ''' <summary>Orders the rows by a column. Rows with equal values keep their order.</summary>
        Friend Sub Sort(ByVal C As Column, ByVal Order As SortOrder)
            If Order = SortOrder.None Then Return
            Dim Sign As Integer = If(Order = SortOrder.Descending, -1, 1)
            List.Sort(Function(a, b)
                          Dim Result As Integer = C.Compare(a.GetValue(C.Index), b.GetValue(C.Index)) * Sign
                          If Result = 0 Then Result = a._Index.CompareTo(b._Index)
                          Return Result
                      End Function)
            Renumber(0)
        End Sub

        Private Sub Renumber(ByVal First As Integer)
            For i As Integer = First To List.Count - 1
                List(i)._Index = i
            Next
        End Sub

        Private Shared Sub Detach(ByVal R As Row)
            R._Grid = Nothing
            R._Index = -1
            R.Selected = False
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Row) Implements IEnumerable(Of Row).GetEnumerator
            Return List.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator
        End Function
    End Class

    Public Class SelectedRowCollection
        Private ReadOnly _Rows As RowCollection

        Friend Sub New(ByVal Rows As RowCollection)
            _Rows = Rows
        End Sub

        ''' <summary>The selected rows in grid order: a copy, so they may be removed while it is
        ''' walked.</summary>
        Public ReadOnly Property Items() As List(Of Row)
            Get
                Return _Rows.List.FindAll(Function(R) R.Selected)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Public Class SortEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal SortColumn As Column, ByVal SortOrder As SortOrder)
            Me.SortColumn = SortColumn
            Me.SortOrder = SortOrder
        End Sub

        Public ReadOnly Property SortColumn() As Column
        Public ReadOnly Property SortOrder() As SortOrder
    End Class
#End Region

    Public Event CurrentRowChanged(ByVal sender As FastGrid, ByVal r As Row)
    Public Event Sorted(ByVal sender As FastGrid, ByVal e As SortEventArgs)

    Private Const MinimumWidth As Integer = 8
    Friend ReadOnly _Columns As ColumnCollection
    Friend ReadOnly _Rows As RowCollection
    Private ReadOnly _SelectedRows As SelectedRowCollection
    Private _CurrentRow As Row
    ' The row a Shift selection spans from.
    Private _Anchor As Row
    Private _TopIndex As Integer
    ' How far the columns are scrolled to the left, in pixels.
    Private _Left As Integer
    Private _RowHeight As Integer = 18
    Private _EmptyText As String
    Private _Multiselect As Boolean
    Private _Sortable As Boolean = True
    Private _GridStyle As GridStyles = GridStyles.None
    Private _SortColumn As Column
    Private _SortOrder As SortOrder = SortOrder.None
    ' A header press: the column under it, or the column whose right border is dragged.
    Private _Pressed As Column
    Private _Sizing As Column
    Private _SizingStart As Integer
    ' Whether the last press was on a row; only then is a double click passed on.
    Private _OnRow As Boolean
    Private _ShowV, _ShowH As Boolean
    Private WithEvents vsbRows As New VBar
    Private WithEvents hsbColumns As New HBar

    ' Scroll bars that a click does not focus (under Mono it would), so the keys stay with the grid.
    Private Class VBar
        Inherits VScrollBar
        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class

    Private Class HBar
        Inherits HScrollBar
        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class

    Public Sub New()
        MyBase.New()
        _Columns = New ColumnCollection(Me)
        _Rows = New RowCollection(Me)
        _SelectedRows = New SelectedRowCollection(_Rows)
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        BackColor = SystemColors.Window
        vsbRows.TabStop = False
        hsbColumns.TabStop = False
        vsbRows.Visible = False
        hsbColumns.Visible = False
        Controls.Add(vsbRows)
        Controls.Add(hsbColumns)
    End Sub

#Region "Public Properties"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Columns() As ColumnCollection
        Get
            Return _Columns
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Rows() As RowCollection
        Get
            Return _Rows
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SelectedRows() As SelectedRowCollection
        Get
            Return _SelectedRows
        End Get
    End Property

    ''' <summary>The row the keys move from. Setting a row selects it alone and scrolls it into
    ''' view; Nothing clears the selection. A change raises CurrentRowChanged.</summary>
    <Browsable(False)> _
    Public Property CurrentRow() As Row
        Get
            Return _CurrentRow
        End Get
        Set(ByVal value As Row)
            If value Is Nothing Then
                ClearSelection()
                _Anchor = Nothing
                SetCurrent(Nothing)
            ElseIf value._Grid Is Me Then
                MoveTo(value.Index, False, False)
            End If
        End Set
    End Property

    ''' <summary>The column of the last sort, or Nothing.</summary>
    <Browsable(False)> _
    Public ReadOnly Property SortColumn() As Column
        Get
            Return _SortColumn
        End Get
    End Property

    ''' <summary>The first row shown.</summary>
    <DefaultValue(0)> _
    Public Property TopIndex() As Integer
        Get
            Return _TopIndex
        End Get
        Set(ByVal value As Integer)
            value = Math.Max(0, Math.Min(value, _Rows.Count - PageRows()))
            If value <> _TopIndex Then
                _TopIndex = value
                Invalidate()
            End If
            If vsbRows.Value <> value AndAlso value <= vsbRows.Maximum Then vsbRows.Value = value
        End Set
    End Property

    ''' <summary>Shown in the middle of the grid while it has no rows.</summary>
    <DefaultValue(CStr(Nothing))> _
    Public Property EmptyText() As String
        Get
            Return _EmptyText
        End Get
        Set(ByVal value As String)
            _EmptyText = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Whether Ctrl and Shift (click or keys) and Ctrl+A select more than one row.</summary>
    <DefaultValue(False)> _
    Public Property Multiselect() As Boolean
        Get
            Return _Multiselect
        End Get
        Set(ByVal value As Boolean)
            _Multiselect = value
        End Set
    End Property

    ''' <summary>Whether a click on a column header sorts by it.</summary>
    <DefaultValue(True)> _
    Public Property Sortable() As Boolean
        Get
            Return _Sortable
        End Get
        Set(ByVal value As Boolean)
            _Sortable = value
        End Set
    End Property

    <DefaultValue(GetType(GridStyles), "None")> _
    Public Property GridStyle() As GridStyles
        Get
            Return _GridStyle
        End Get
        Set(ByVal value As GridStyles)
            _GridStyle = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The height of each row and of the header, in pixels.</summary>
    <DefaultValue(18)> _
    Public Property RowHeight() As Integer
        Get
            Return _RowHeight
        End Get
        Set(ByVal value As Integer)
            _RowHeight = Math.Max(1, value)
            Changed()
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>The first row, as shown, whose value in the column equals Value (text ignoring
    ''' case, numbers by value, anything else by Equals), or Nothing; Nothing too when the grid
    ''' has no such column (it lists something else).</summary>
    Public Function FindFirst(ByVal Value As Object, ByVal ColumnName As String) As Row
        Dim Index As Integer = _Columns.IndexOf(ColumnName, False)
        If Index < 0 Then Return Nothing
        For Each R As Row In _Rows.List
            If Same(R.GetValue(Index), Value) Then Return R
        Next
        Return Nothing
    End Function

    ''' <summary>Sorts the rows by a column and raises Sorted. SortOrder.None leaves the rows as
    ''' they are; a column index out of range does nothing.</summary>
    Public Sub Sort(ByVal Column As Integer, ByVal Order As SortOrder)
        If Column < 0 OrElse Column >= _Columns.List.Count Then Return
        _SortColumn = _Columns.List(Column)
        _SortOrder = Order
        _Rows.Sort(_SortColumn, Order)
        If _CurrentRow IsNot Nothing Then _CurrentRow.EnsureVisible()
        Invalidate()
        RaiseEvent Sorted(Me, New SortEventArgs(_SortColumn, Order))
    End Sub
#End Region

#Region "Private Methods"
    Private Shared Function Same(ByVal a As Object, ByVal b As Object) As Boolean
        If a Is Nothing OrElse b Is Nothing Then Return a Is b
        If TypeOf a Is String OrElse TypeOf b Is String Then Return String.Equals(a.ToString, b.ToString, StringComparison.OrdinalIgnoreCase)
        If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a) = CDbl(b)
        Return a.Equals(b)
    End Function

    ''' <summary>Rows or columns changed: scroll bars, scroll positions and picture follow.</summary>
    Friend Sub Changed()
        Dim D As Rectangle = DisplayRectangle
        Dim Total As Integer = _Columns.TotalWidth
        Dim Room As Integer = D.Height - _RowHeight
        _ShowH = Total > D.Width
        _ShowV = _Rows.Count * _RowHeight > Room - If(_ShowH, hsbColumns.Height, 0)
        If _ShowV AndAlso Not _ShowH Then
            _ShowH = Total > D.Width - vsbRows.Width
            _ShowV = _Rows.Count * _RowHeight > Room - If(_ShowH, hsbColumns.Height, 0)
        End If
        vsbRows.SetBounds(D.Right - vsbRows.Width, D.Top, vsbRows.Width, D.Height - If(_ShowH, hsbColumns.Height, 0))
        hsbColumns.SetBounds(D.Left, D.Bottom - hsbColumns.Height, D.Width - If(_ShowV, vsbRows.Width, 0), hsbColumns.Height)
        vsbRows.Visible = _ShowV
        hsbColumns.Visible = _ShowH

        Dim View As Rectangle = ViewRectangle()
        vsbRows.Maximum = Math.Max(0, _Rows.Count - 1)
        vsbRows.LargeChange = PageRows()
        TopIndex = _TopIndex
        _Left = Math.Max(0, Math.Min(_Left, Total - View.Width))
        hsbColumns.Maximum = Math.Max(0, Total - 1)
        hsbColumns.LargeChange = Math.Max(1, View.Width)
        hsbColumns.Value = _Left
        Invalidate()
    End Sub

    ''' <summary>A row left the grid (Nothing: all rows did).</summary>
    Friend Sub RowRemoved(ByVal R As Row)
        If R Is Nothing OrElse R Is _Anchor Then _Anchor = Nothing
        If R Is Nothing OrElse R Is _CurrentRow Then SetCurrent(Nothing)
        Changed()
    End Sub

    ''' <summary>The room inside the border and the scroll bars, header included.</summary>
    Private Function ViewRectangle() As Rectangle
        Dim R As Rectangle = DisplayRectangle
        If _ShowV Then R.Width -= vsbRows.Width
        If _ShowH Then R.Height -= hsbColumns.Height
        Return R
    End Function

    Private Function RowsRectangle() As Rectangle
        Dim R As Rectangle = ViewRectangle()
        R.Y += _RowHeight
        R.Height = Math.Max(0, R.Height - _RowHeight)
        Return R
    End Function

    ''' <summary>How many whole rows the view shows (at least 1).</summary>
    Friend Function PageRows() As Integer
        Return Math.Max(1, RowsRectangle.Height \ _RowHeight)
    End Function

    Private Sub ClearSelection()
        For Each R As Row In _Rows.List
            R.Selected = False
        Next
        Invalidate()
    End Sub

    Private Sub SetCurrent(ByVal R As Row)
        If R Is _CurrentRow Then Return
        _CurrentRow = R
        Invalidate()
        RaiseEvent CurrentRowChanged(Me, R)
    End Sub

    ''' <summary>Makes row Index (kept in range) current and shows it. With Shift the rows from the
    ''' anchor to it are selected, with Control the selection stays as it is; else it alone is
    ''' selected and becomes the anchor. Both need Multiselect.</summary>
    Private Sub MoveTo(ByVal Index As Integer, ByVal Shift As Boolean, ByVal Control As Boolean)
        If _Rows.Count = 0 Then Return
        Dim R As Row = _Rows(Math.Max(0, Math.Min(Index, _Rows.Count - 1)))
        If Not _Multiselect Then Shift = False : Control = False
        If Shift AndAlso _Anchor IsNot Nothing Then
            Dim First As Integer = Math.Min(_Anchor.Index, R.Index), Last As Integer = Math.Max(_Anchor.Index, R.Index)
            For Each S As Row In _Rows.List
                S.Selected = (S.Index >= First AndAlso S.Index <= Last)
            Next
        ElseIf Not Control Then
            ClearSelection()
            R.Selected = True
            _Anchor = R
        End If
        R.EnsureVisible()
        SetCurrent(R)
        Invalidate()
    End Sub

    ''' <summary>The row index at a point of the view, or -1.</summary>
    Private Function RowAt(ByVal y As Integer) As Integer
        Dim Area As Rectangle = RowsRectangle()
        If y < Area.Top OrElse y >= Area.Bottom Then Return -1
        Dim Index As Integer = _TopIndex + (y - Area.Top) \ _RowHeight
        Return If(Index < _Rows.Count, Index, -1)
    End Function

    ''' <summary>The column under x in the header; with Border, the column whose right border is
    ''' within 3 pixels of x.</summary>
    Private Function ColumnAt(ByVal x As Integer, ByVal Border As Boolean) As Column
        Dim Right As Integer = ViewRectangle.Left - _Left
        For Each C As Column In _Columns.List
            Right += C.Width
            If Border Then
                If Math.Abs(x - Right) <= 3 Then Return C
            ElseIf x < Right Then
                Return C
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region "Painting"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim View As Rectangle = ViewRectangle()
        Dim Total As Integer = _Columns.TotalWidth
        If _ShowV AndAlso _ShowH Then g.FillRectangle(SystemBrushes.Control, View.Right, View.Bottom, vsbRows.Width, hsbColumns.Height)

        ' The header
        g.SetClip(View)
        g.FillRectangle(SystemBrushes.Control, View.Left, View.Top, View.Width, _RowHeight)
        Dim x As Integer = View.Left - _Left
        For Each C As Column In _Columns.List
            Dim R As New Rectangle(x, View.Top, C.Width, _RowHeight)
            ControlPaint.DrawBorder3D(g, R, Border3DStyle.RaisedInner)
            R.Inflate(-3, 0)
            If C Is _SortColumn AndAlso _SortOrder <> SortOrder.None Then
                ' A small triangle at the right: point up when ascending, down when descending.
                Dim m As Integer = R.Top + R.Height \ 2, r0 As Integer = R.Right - 8
                Dim Up As Boolean = (_SortOrder = SortOrder.Ascending)
                g.FillPolygon(SystemBrushes.ControlDark, New Point() { _
                    New Point(r0 - 4, If(Up, m + 2, m - 2)), New Point(r0 + 4, If(Up, m + 2, m - 2)), New Point(r0, If(Up, m - 2, m + 2))})
                R.Width -= 14
            End If
            TextRenderer.DrawText(g, C.Text, Font, R, SystemColors.ControlText, CellFlags(C))
            x += C.Width
        Next

        ' The rows
        Dim Area As Rectangle = RowsRectangle()
        g.SetClip(Area)
        If _Rows.Count = 0 AndAlso Not String.IsNullOrEmpty(_EmptyText) Then
            TextRenderer.DrawText(g, _EmptyText, Font, Area, SystemColors.GrayText, _
                TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix)
        End If
        Dim y As Integer = Area.Top
        For i As Integer = _TopIndex To Math.Min(_Rows.Count - 1, _TopIndex + PageRows())
            PaintRow(g, _Rows(i), New Rectangle(View.Left - _Left, y, Math.Max(Total, View.Width + _Left), _RowHeight))
            y += _RowHeight
        Next
        g.ResetClip()
    End Sub

    Private Sub PaintRow(ByVal g As Graphics, ByVal Row As Row, ByVal Bounds As Rectangle)
        Dim Fore As Color = If(Row.ForeColor.IsEmpty, ForeColor, Row.ForeColor)
        If Row.Selected Then
            If ContainsFocus Then
                g.FillRectangle(SystemBrushes.Highlight, Bounds)
                Fore = SystemColors.HighlightText
            Else
                g.FillRectangle(SystemBrushes.Control, Bounds)
            End If
        End If
        Dim x As Integer = Bounds.Left
        For Each C As Column In _Columns.List
            Dim Cell As New Rectangle(x, Bounds.Top, C.Width, Bounds.Height)
            Dim Value As Object = Row.GetValue(C.Index)
            If TypeOf Value Is Image Then
                ' Centred; an image larger than the cell is scaled down to fit.
                Dim Img As Image = DirectCast(Value, Image)
                Dim Scale As Double = Math.Min(1.0, Math.Min(Cell.Width / Img.Width, Cell.Height / Img.Height))
                Dim w As Integer = CInt(Img.Width * Scale), h As Integer = CInt(Img.Height * Scale)
                g.DrawImage(Img, Cell.Left + (Cell.Width - w) \ 2, Cell.Top + (Cell.Height - h) \ 2, w, h)
            Else
                Cell.Inflate(-3, 0)
                TextRenderer.DrawText(g, C.FormatValue(Value), Font, Cell, Fore, CellFlags(C))
            End If
            x += C.Width
        Next
        If _GridStyle = GridStyles.StyleLine Then g.DrawLine(SystemPens.ControlLight, Bounds.Left, Bounds.Bottom - 1, Bounds.Right, Bounds.Bottom - 1)
        If Row Is _CurrentRow AndAlso ContainsFocus Then ControlPaint.DrawFocusRectangle(g, Bounds)
    End Sub

    ''' <summary>Numbers to the right, the rest to the left; one line, cut with an ellipsis.</summary>
    Private Shared Function CellFlags(ByVal C As Column) As TextFormatFlags
        Return TextFormatFlags.SingleLine Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or _
            If(C.Type = Types.Value, TextFormatFlags.Right, TextFormatFlags.Left)
    End Function
#End Region

#Region "Mouse and Keys"
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The base constructor sizes the control before the rows exist.
        If _Rows IsNot Nothing Then Changed()
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        Invalidate()
    End Sub

    Private Sub vsbRows_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vsbRows.ValueChanged
        TopIndex = vsbRows.Value
    End Sub

    Private Sub hsbColumns_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsbColumns.ValueChanged
        _Left = hsbColumns.Value
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseWheel(e)
        TopIndex -= e.Delta \ 120 * SystemInformation.MouseWheelScrollLines
    End Sub

    ''' <summary>In the header a press starts sizing (on a column border) or a sort click; on a
    ''' row it makes the row current: Ctrl toggles its selection, Shift selects from the anchor,
    ''' a right click on a selected row keeps the selection (for a context menu).</summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        _OnRow = False
        If e.Y < ViewRectangle.Top + _RowHeight Then
            _Sizing = ColumnAt(e.X, True)
            If _Sizing IsNot Nothing Then _SizingStart = _Sizing.Width - e.X Else _Pressed = ColumnAt(e.X, False)
            Return
        End If
        Dim Index As Integer = RowAt(e.Y)
        If Index < 0 Then Return
        _OnRow = True
        Dim R As Row = _Rows(Index)
        If _Multiselect AndAlso ModifierKeys = Keys.Control Then
            R.Selected = Not R.Selected
            _Anchor = R
            MoveTo(Index, False, True)
        Else
            MoveTo(Index, (ModifierKeys And Keys.Shift) = Keys.Shift, e.Button = MouseButtons.Right AndAlso R.Selected)
        End If
    End Sub

    ''' <summary>A double click on a header or below the rows does not reach the form.</summary>
    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
        If _OnRow Then MyBase.OnDoubleClick(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _Sizing IsNot Nothing Then
            _Sizing.Width = _SizingStart + e.X
        ElseIf e.Button = MouseButtons.None Then
            Dim OnBorder As Boolean = e.Y < ViewRectangle.Top + _RowHeight AndAlso ColumnAt(e.X, True) IsNot Nothing
            Cursor = If(OnBorder, Cursors.VSplit, Cursors.Default)
        End If
    End Sub

    ''' <summary>A click on a header sorts by its column: ascending first, then the other way.</summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim C As Column = _Pressed
        _Pressed = Nothing
        _Sizing = Nothing
        If C Is Nothing OrElse Not _Sortable OrElse e.Button <> MouseButtons.Left Then Return
        If e.Y < ViewRectangle.Top + _RowHeight AndAlso ColumnAt(e.X, False) Is C Then
            Sort(C.Index, If(C Is _SortColumn AndAlso _SortOrder = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending))
        End If
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    ''' <summary>The form's KeyDown runs first. A key it leaves unhandled moves the current row
    ''' (Up, Down, PageUp, PageDown, Home, End; with Shift or Ctrl as a click), Ctrl+A selects
    ''' all, and Enter goes on to the form (its AcceptButton).</summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Handled Then Return
        Dim Index As Integer = If(_CurrentRow Is Nothing, -1, _CurrentRow.Index)
        Select Case e.KeyCode
            Case Keys.Up : Index -= 1
            Case Keys.Down : Index += 1
            Case Keys.PageUp : Index -= PageRows()
            Case Keys.PageDown : Index += PageRows()
            Case Keys.Home : Index = 0
            Case Keys.End : Index = _Rows.Count - 1
            Case Keys.A
                If Not (e.Control AndAlso _Multiselect) Then Return
                For Each R As Row In _Rows.List
                    R.Selected = True
                Next
                Invalidate()
                e.Handled = True
                Return
            Case Keys.Enter
                e.Handled = ProcessDialogKey(e.KeyData)
                Return
            Case Else
                Return
        End Select
        MoveTo(Index, e.Shift, e.Control)
        e.Handled = True
    End Sub
#End Region

End Class
