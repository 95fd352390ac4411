Option Compare Text

''' <summary>
''' Helpers the programs call as Common.X.
''' </summary>
Public Module Helpers

    Public Function KB(ByVal Bytes As Double) As Double
        Return Bytes / 1024
    End Function

    ''' <summary>
    ''' False for names that Windows would run when opened.
    ''' </summary>
    Public Function NotExe(ByVal Name As String) As Boolean
        Select Case IO.Path.GetExtension(Name).TrimStart("."c)
            Case "exe", "com", "bat", "cmd", "scr", "pif", "vbs", "vbe", "js", "jse", "wsf", "wsh", "msi", "lnk", "cpl", "hta", "reg"
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' The look every list dialog shares, applied once the columns are added: a line under each
    ''' row, rows as high as the font needs, and no header text over image columns.
    ''' </summary>
    Public Sub FastgridSetup(ByVal Grid As FastGrid)
        With Grid
            .GridStyle = FastGrid.GridStyles.StyleLine
            .RowHeight = Math.Max(18, .Font.Height + 6)
            For Each c As FastGrid.Column In .Columns.List
                If c.Type = FastGrid.Types.Image Then c.Text = String.Empty
            Next
        End With
    End Sub

    ''' <summary>
    ''' Makes the row at Index current after rows were removed there, or the last row when Index
    ''' is past the end; nothing is current in an empty grid. Center scrolls it to the middle.
    ''' </summary>
    Public Sub FastgridGoto(ByVal Grid As FastGrid, ByVal Index As Integer, ByVal Center As Boolean)
        If Grid.Rows.Count = 0 Then
            Grid.CurrentRow = Nothing
        Else
            Dim r As FastGrid.Row = Grid.Rows(Math.Max(0, Math.Min(Index, Grid.Rows.Count - 1)))
            Grid.CurrentRow = r
            If Center Then r.EnsureVisible(FastGrid.Row.Positions.Center)
        End If
    End Sub

End Module
