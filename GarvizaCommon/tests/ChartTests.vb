''' <summary>
''' The chart is painted into a bitmap; bars and lines are found by their colours.
''' </summary>
Public Class ChartTests

    Private Shared Function Draw(c As Chart) As Bitmap
        Dim bmp As New Bitmap(300, 200)
        Using g As Graphics = Graphics.FromImage(bmp)
            c.Paint(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Highest run of pixels of that colour in each pixel column between x1 and x2.
    ''' </summary>
    Private Shared Function Height(bmp As Bitmap, col As Color, x1 As Integer, x2 As Integer) As Integer
        Dim best As Integer
        For x As Integer = x1 To x2 - 1
            Dim n As Integer
            n = 0
            For y As Integer = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb = col.ToArgb Then n += 1
            Next
            If n > best Then best = n
        Next
        Return best
    End Function

    Private Shared Function NewChart() As Chart
        Dim c As New Chart
        c.Legend.Position = ChartLegend.Positions.None
        Return c
    End Function

    <Fact>
    Public Sub BarsGrowWithTheirValuesBesideOrStapled()
        Dim c As Chart = NewChart()
        c.Columns.Add("A")
        c.Columns.Add("B")
        c.Rows.Add("R", ChartRow.Types.Bars).ValueColor = Color.Red
        c.Rows.Add("G", ChartRow.Types.Bar).ValueColor = Color.Blue
        c.Values.Add("A", "R", 10)
        c.Values.Add("B", "R", 30)
        c.Values.Add("B", "G", 15)
        Dim painted As Integer
        AddHandler c.PaintValueAfter, Sub() painted += 1
        Dim bmp As Bitmap = Draw(c)
        ' Each of the three values is painted once, not once for each row.
        Assert.Equal(3, painted)
        Dim a As Integer = Height(bmp, Color.Red, 0, 150)
        Assert.True(a > 10, "bar A drawn")
        Assert.InRange(Height(bmp, Color.Red, 150, 300) / a, 2.7, 3.3)
        Assert.InRange(Height(bmp, Color.Blue, 150, 300) / a, 1.3, 1.7)
        ' No value of G in column A: nothing blue there.
        Assert.Equal(0, Height(bmp, Color.Blue, 0, 150))

        ' Stapled, the stacked total of 45 sets the range, so the upper bar is not cut off.
        c.Stapled = True
        bmp = Draw(c)
        Assert.InRange(Height(bmp, Color.Blue, 150, 300) / Height(bmp, Color.Red, 150, 300), 0.4, 0.6)
        Assert.True(c.Maximum >= 45)
    End Sub

    <Fact>
    Public Sub LineJoinsItsPoints()
        Dim c As Chart = NewChart()
        For Each n As String In {"1", "2", "3"}
            c.Columns.Add(n)
        Next
        With c.Rows.Add("Speed", ChartRow.Types.Solid)
            .ValueColor = Color.Lime
            .LineWidth = 3
            .DataPointShape = ChartRow.DatapointShapes.None
        End With
        c.Values.Add("1", "Speed", 5)
        c.Values.Add("2", "Speed", 50)
        c.Values.Add("3", "Speed", 20)
        Dim bmp As Bitmap = Draw(c)
        ' Topmost lime pixel of each pixel column; the line must run without a gap.
        Dim top As New Dictionary(Of Integer, Integer)
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                Dim p As Color = bmp.GetPixel(x, y)
                If p.G > 200 AndAlso p.R < 100 AndAlso p.B < 100 Then top(x) = y : Exit For
            Next
        Next
        Dim x1 As Integer = top.Keys.Min, x2 As Integer = top.Keys.Max
        Assert.Equal(x2 - x1 + 1, top.Count)
        Assert.True(x2 - x1 > 100, "line spans the columns")
        ' The highest point (50) is the middle one, and the first (5) is below the last (20).
        Dim peak As Integer = top.OrderBy(Function(kv) kv.Value).First.Key
        Assert.InRange(peak, (x1 + x2) \ 2 - 10, (x1 + x2) \ 2 + 10)
        Assert.True(top(x1) > top(x2))
    End Sub

End Class
