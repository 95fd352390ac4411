Imports System.Threading

''' <summary>
''' The controls are shown in a window (under Xvfb) and painted.
''' </summary>
Public Class ControlsTests

    <Fact>
    Public Sub TypeBoxShowsAndReadsItsType()
        Dim t As New TypeBox With {.Type = TypeBox.Types.Integer}
        Dim ci As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            ' A number set by code keeps its decimals while the shown text is untouched.
            t.Value = 1234.6
            Assert.Equal("1,235", t.Text)
            Assert.Equal(1234.6, CDbl(t.Value))
            t.Value += 10
            Assert.Equal(1244.6, CDbl(t.Value))
            ' Typed text is read back as a number; empty is 0.
            t.Text = "2,048"
            Assert.Equal(2048L, t.Value)
            t.Clear()
            Assert.Equal(0L, t.Value)

            t.Type = TypeBox.Types.Date
            t.Value = New Date(0)
            Assert.Equal("", t.Text)
            Assert.Equal(New Date, t.Value)
            t.Value = New Date(2026, 3, 4, 5, 6, 0)
            Assert.Equal("3/4/2026", t.Text)
            t.Type = TypeBox.Types.DateTime
            Assert.Equal("3/4/2026 5:06 AM", t.Text)

            ' Switching to text keeps what is shown.
            t.Type = TypeBox.Types.Text
            t.AutoTrim = True
            Assert.Equal("3/4/2026 5:06 AM", t.Value)
            t.Text = "  x  "
            Assert.Equal("x", t.Value)
        Finally
            Thread.CurrentThread.CurrentCulture = ci
        End Try
    End Sub

    <Fact>
    Public Sub ControlsShowInAWindow()
        Using f As New Form With {.ClientSize = New Size(2200, 300), .StartPosition = FormStartPosition.Manual}
            Dim sc As New Garviza.Common.SplitContainer With {.Dock = DockStyle.Fill}
            Dim ps As New PathSelector With {.Dock = DockStyle.Top}
            Dim eb As New EntryBox With {.Dock = DockStyle.Top, .ButtonText = "...", .Image = New Bitmap(16, 16)}
            Dim tb As New TypeBox With {.Dock = DockStyle.Top}
            ' Wider than the 2048 values the bar keeps.
            Dim sb As New SpeedBar With {.Dock = DockStyle.Bottom, .Height = 80}
            Dim clicked As Integer
            AddHandler eb.ButtonClick, Sub() clicked += 1
            f.Controls.Add(sc)
            f.Controls.Add(ps)
            sc.Panel1.Controls.Add(tb)
            sc.Panel1.Controls.Add(eb)
            f.Controls.Add(sb)
            For i As Integer = 1 To 100
                sb.Add(i)
            Next
            tb.Value = "filled on load"
            f.Show()
            Application.DoEvents()
            ' What was put in before the window showed is no edit; a later change is.
            Assert.False(tb.Edited)
            tb.Value = "filled on load"
            Assert.False(tb.Edited)
            tb.Value = "picked in a dialog"
            Assert.True(tb.Edited)
            eb.Text = "words"
            For Each c As Control In {sc, ps, eb, tb, sb}
                Using bmp As New Bitmap(c.Width, c.Height)
                    c.DrawToBitmap(bmp, New Rectangle(Point.Empty, c.Size))
                End Using
            Next
            ' The designer part of PathSelector runs: its root button is there.
            Assert.Equal("Computer", ps.Items(0).Text)
            Assert.Equal("words", eb.Text)
            Assert.True(sb.Width > 2048)
            ' The button fits inside the box, right of the text.
            Dim btn As Button = eb.Controls.OfType(Of Button).Single
            Dim txt As TextBox = eb.Controls.OfType(Of TextBox).Single
            Assert.True(btn.Visible AndAlso btn.Right <= eb.ClientSize.Width AndAlso btn.Left >= txt.Right)
            btn.PerformClick()
            Assert.Equal(1, clicked)
            f.Close()
        End Using
    End Sub

End Class
