''' <summary>
''' Tests FastGrid through TestGrid, a subclass that calls the grid's protected key and mouse
''' handlers the way a form would. Each test can press keys, click the header and read the rows back
''' in order. The Grid helper fills rows whose size and date cells follow the index in a known
''' pattern. The tests then assert the row order, current row, selection and scroll position that
''' result. The Sorted and CurrentRowChanged events are caught with lambdas and checked after the
''' calls that raise them.
''' </summary>
Public Class FastGridTests

    ''' <summary>A grid whose keys and header clicks a test can send, 300 x 100 pixels: a header and
    ''' 4 whole rows of 18 pixels inside the 2 pixel border.</summary>
    Private Class TestGrid
        Inherits FastGrid

        Public Sub New()
            Size = New Size(300, 100)
            Columns.Add("Name", Types.Text, 100)
            Columns.Add("Size", Types.Number, 80)
            Columns.Add("Date", Types.Date, 80)
        End Sub

        Public Sub Press(ByVal Key As Keys)
            ' Calling the protected OnKeyDown raises the KeyDown event first, as a real key would,
            ' so a handler can mark a key handled before the grid acts on it.
            OnKeyDown(New KeyEventArgs(Key))
        End Sub

        Public Sub ClickHeader(ByVal x As Integer)
            ' y = 10 lies inside the header, and a press followed by a release at the same point
            ' makes one click.
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, 10, 0)
            OnMouseDown(e)
            OnMouseUp(e)
        End Sub

        Public Function Names() As String
            Dim List As New List(Of String)
            For Each R As Row In Rows
                ' Row order is kept, so order assertions can compare the single string that Join
                ' builds.
                List.Add(CStr(R.Value("Name")))
            Next
            Return String.Join(",", List)
        End Function
    End Class

    Private Shared Function Grid(ByVal ParamArray Names As String()) As TestGrid
        Dim G As New TestGrid
        For i As Integer = 0 To Names.Length - 1
            ' Sizes are (i * 7) Mod 5, which gives 0, 2, 4, 1, 3 for i = 0 to 4 with no repeat.
            ' Each date is one day earlier than the last, so date order is the reverse of
            ' insertion order.
            G.Rows.Add(Names(i), (i * 7) Mod 5, New Date(2024, 1, 1).AddDays(-i))
        Next
        Return G
    End Function

    <Fact>
    Public Sub FindFirstMatchesTextIgnoringCaseAndNumbersByValue()
        Dim G = Grid("one", "Two", "two")
        G.Rows.Add("four", 12L)
        ' "Two" and "two" both match "TWO" when case is ignored; the first in row order, Rows(1),
        ' is returned.
        Assert.Same(G.Rows(1), G.FindFirst("TWO", "Name"))
        ' The Integer 12 finds the Long 12 stored just above, so numbers are compared by value,
        ' not by type.
        Assert.Same(G.Rows(3), G.FindFirst(12, "Size"))
        Assert.Null(G.FindFirst("five", "Name"))
        Assert.Null(G.FindFirst(99, "Size"))
        ' A column name that does not exist gives Nothing rather than an error.
        Assert.Null(G.FindFirst("one", "Title"))
    End Sub

    <Fact>
    Public Sub SortOrdersByTypeKeepsTiesAndRaisesSorted()
        Dim G = Grid("b", "C", "a", "d", "E")   ' sizes 0,2,4,1,3; dates fall with the index
        Dim Args As FastGrid.SortEventArgs = Nothing
        AddHandler G.Sorted, Sub(s, e) Args = e
        G.Sort(1, SortOrder.Ascending)
        ' Ascending by size: b 0, d 1, C 2, E 3, a 4.
        Assert.Equal("b,d,C,E,a", G.Names)
        ' Index follows the sorted position, so a, last after the sort, reports 4.
        Assert.Equal(4, G.FindFirst("a", "Name").Index)
        Assert.Same(G.SortColumn, Args.SortColumn)
        Assert.Equal(SortOrder.Ascending, Args.SortOrder)
        G.Sort(0, SortOrder.Descending)
        ' Text compares without case, so the descending order is E, d, C, b, a.
        Assert.Equal("E,d,C,b,a", G.Names)
        G.Sort(2, SortOrder.Ascending)
        ' Dates fall with the index, so ascending date order is E, d, a, C, b, the reverse of
        ' insertion.
        Assert.Equal("E,d,a,C,b", G.Names)
        ' Empty cells sort below every value.
        G.Rows.Add("x")
        G.Sort(1, SortOrder.Descending)
        ' Descending by size gives a 4, E 3, C 2, d 1, b 0, and then x, which has no size.
        Assert.Equal("a,E,C,d,b,x", G.Names)
        ' Equal values keep their order (List.Sort alone does not past 16 rows).
        G.Rows.Clear()
        For i As Integer = 0 To 39
            G.Rows.Add(i.ToString("00"), i Mod 2)
        Next
        G.Sort(1, SortOrder.Descending)
        ' Odd rows (size 1) come first, then even rows, each group in insertion order: i = 0 to 19
        ' yields 01, 03 … 39, and i = 20 to 39 yields 00, 02 … 38.
        Assert.Equal(String.Join(",", Enumerable.Range(0, 40).Select(Function(i) ((i Mod 20) * 2 + If(i < 20, 1, 0)).ToString("00"))), G.Names)
    End Sub

    <Fact>
    Public Sub HeaderClickSortsAndTurnsTheOrderWhenSortable()
        Dim G = Grid("b", "c", "a")
        ' x = 50 falls in the Name column; the first click sorts ascending and the second turns it
        ' to descending.
        G.ClickHeader(50)
        Assert.Equal("a,b,c", G.Names)
        G.ClickHeader(50)
        Assert.Equal("c,b,a", G.Names)
        Assert.Equal("Name", G.SortColumn.Name)
        G.Sortable = False
        ' x = 150 falls in the Size column, so with Sortable off neither the order nor SortColumn
        ' changes.
        G.ClickHeader(150)
        Assert.Equal("c,b,a", G.Names)
        ' A press on a column border sizes the column instead of sorting it.
        G.Sortable = True
        ' The Name column starts after the 2 pixel border and is 100 pixels wide, so x = 102 is
        ' its right border.
        G.ClickHeader(102)
        Assert.Equal("Name", G.SortColumn.Name)
    End Sub

    <Fact>
    Public Sub CurrentRowSelectsItAloneAndRaisesCurrentRowChanged()
        Dim G = Grid("a", "b", "c")
        G.Multiselect = True
        Dim Changes As New List(Of FastGrid.Row)
        AddHandler G.CurrentRowChanged, Sub(s, r) Changes.Add(r)
        ' Changes gets Rows(0) here. The two Shift+Down presses then add Rows(1) and Rows(2),
        ' moving the current row while extending the selection.
        G.CurrentRow = G.Rows(0)
        G.Press(Keys.Down Or Keys.Shift)
        G.Press(Keys.Down Or Keys.Shift)
        Assert.Equal(3, G.SelectedRows.Count)
        ' Setting the current row drops the rest of the selection.
        G.CurrentRow = G.Rows(1)
        Assert.Same(G.Rows(1), G.SelectedRows.Items.Single)
        ' Setting the same row again raises no event, so only Nothing follows in Changes.
        G.CurrentRow = G.Rows(1)
        G.CurrentRow = Nothing
        Assert.Equal(0, G.SelectedRows.Count)
        Assert.Equal(New FastGrid.Row() {G.Rows(0), G.Rows(1), G.Rows(2), G.Rows(1), Nothing}, Changes.ToArray)
    End Sub

    <Fact>
    Public Sub KeysSelectManyOnlyWithMultiselect()
        Dim G = Grid("a", "b", "c", "d")
        G.CurrentRow = G.Rows(1)
        ' Without Multiselect, Shift+Down only moves the current row and selects it alone, and
        ' Ctrl+A then still leaves one row selected.
        G.Press(Keys.Down Or Keys.Shift)
        Assert.Same(G.Rows(2), G.SelectedRows.Items.Single)
        G.Press(Keys.A Or Keys.Control)
        Assert.Equal(1, G.SelectedRows.Count)
        G.Multiselect = True
        ' Starting from row 2, two Shift+Up presses reach row 0 and keep row 2 selected, giving a,
        ' b, c.
        G.Press(Keys.Up Or Keys.Shift)
        G.Press(Keys.Up Or Keys.Shift)
        Assert.Equal("a,b,c", String.Join(",", G.SelectedRows.Items.Select(Function(r) r.Value("Name"))))
        ' Ctrl moves the current row and leaves the selection as it is.
        G.Press(Keys.End Or Keys.Control)
        Assert.Same(G.Rows(3), G.CurrentRow)
        Assert.Equal(3, G.SelectedRows.Count)
        G.Press(Keys.A Or Keys.Control)
        Assert.Equal(4, G.SelectedRows.Count)
    End Sub

    <Fact>
    Public Sub KeysMoveTheCurrentRowAndKeepItInView()
        Dim G = Grid("a", "b", "c", "d", "e", "f", "g", "h", "i", "j")
        ' With no current row, the first Down picks row 0 rather than row 1.
        G.Press(Keys.Down)
        Assert.Same(G.Rows(0), G.CurrentRow)
        For i As Integer = 1 To 5
            G.Press(Keys.Down)
        Next
        Assert.Equal(5, G.CurrentRow.Index)
        ' Four whole rows fit, so with row 5 current the top row is 5 - 3 = 2.
        Assert.Equal(2, G.TopIndex)
        G.Press(Keys.PageDown)
        Assert.Equal(9, G.CurrentRow.Index)
        ' Row 9 is the last of ten rows; TopIndex 6 shows rows 6 to 9.
        Assert.Equal(6, G.TopIndex)
        G.Press(Keys.Home)
        Assert.Equal(0, G.TopIndex)
        G.Rows(6).EnsureVisible(FastGrid.Row.Positions.Center)
        ' Centering row 6 among four visible rows puts the top at 6 - 2 = 4.
        Assert.Equal(4, G.TopIndex)
    End Sub

    <Fact>
    Public Sub KeyTheFormMarksHandledIsNotHandledByTheGrid()
        Dim G = Grid("a", "b", "c")
        G.CurrentRow = G.Rows(0)
        ' Only End is marked handled, so Down still reaches the grid.
        AddHandler G.KeyDown, Sub(s, e) e.Handled = (e.KeyCode = Keys.End)
        G.Press(Keys.End)
        Assert.Same(G.Rows(0), G.CurrentRow)
        G.Press(Keys.Down)
        Assert.Same(G.Rows(1), G.CurrentRow)
    End Sub

    <Fact>
    Public Sub RemoveRenumbersAndClearsTheCurrentRow()
        Dim G = Grid("a", "b", "c", "d", "e")
        G.Multiselect = True
        G.CurrentRow = G.Rows(1)
        G.Press(Keys.Down Or Keys.Shift)
        Dim Changed As Boolean
        AddHandler G.CurrentRowChanged, Sub(s, r) Changed = True
        ' Row c is current after Shift+Down, so removing b and c removes the current row.
        For Each R In G.SelectedRows.Items
            R.Remove()
        Next
        Assert.Equal("a,d,e", G.Names)
        ' Row e moves from index 4 to index 2.
        Assert.Equal(2, G.Rows(2).Index)
        Assert.Null(G.CurrentRow)
        Assert.True(Changed)
        Dim Kept = G.Rows(0)
        G.Rows.Clear()
        ' A row taken out by Clear keeps no index.
        Assert.Equal(-1, Kept.Index)
    End Sub

End Class
