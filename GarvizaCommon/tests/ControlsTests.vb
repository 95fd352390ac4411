''' <summary>
''' The controls are shown in a window (under Xvfb) and painted.
''' </summary>
Public Class ControlsTests

    <Fact>
    Public Sub ControlsShowInAWindow()
        Using f As New Form With {.ClientSize = New Size(2200, 300), .StartPosition = FormStartPosition.Manual}
            Dim sc As New Garviza.Common.SplitContainer With {.Dock = DockStyle.Fill}
            Dim ps As New PathSelector With {.Dock = DockStyle.Top}
            Dim eb As New EntryBox With {.Dock = DockStyle.Top, .ButtonText = "...", .Image = New Bitmap(16, 16)}
            Dim tb As New TypeBox With {.Dock = DockStyle.Top}
            ' Wider than the 2048 values the bar keeps.
            Dim sb As New SpeedBar With {.Dock = DockStyle.Bottom, .Height = 80}
            Dim fc As New FontCombo With {.Dock = DockStyle.Top}
            Dim clicked As Integer
            AddHandler eb.ButtonClick, Sub() clicked += 1
            f.Controls.Add(sc)
            f.Controls.Add(ps)
            sc.Panel1.Controls.Add(tb)
            sc.Panel1.Controls.Add(eb)
            f.Controls.Add(sb)
            f.Controls.Add(fc)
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
            ' The font list fills when it drops down, though no Text was set before.
            fc.DroppedDown = True
            Application.DoEvents()
            Assert.NotEmpty(fc.Items)
            fc.DroppedDown = False
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ToolStripShrinksOnlyTheItemsItMust()
        Using ts As New MyToolStrip With {.Dock = DockStyle.None, .AutoSize = False, .Width = 600}
            Dim a As New ToolStripButton("A"), b As New ToolStripButton("B")
            ts.Items.AddRange({a, b})
            ts.VaryWidth(a, 50, 200)
            ts.VaryWidth(b, 50, 200)
            ' Too narrow for both at full width; shrinking the last one registered is enough.
            ts.Width = 380
            Assert.Equal(50, b.Width)
            Assert.Equal(200, a.Width)
            ts.Width = 200
            Assert.Equal(50, a.Width)
            ts.Width = 600
            Assert.Equal(200, a.Width)
            Assert.Equal(200, b.Width)
        End Using
    End Sub

    <Fact>
    Public Sub FolderBrowserNewFolderRefusedLeavesAll()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "common-folders-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "taken"), "")
        Dim Name As String = "taken", Asked As String = Nothing
        ' Answers the name box with Name and closes any message, keeping its text.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If TypeOf d Is FolderBrowser Then Continue For
                                   Dim box As TextBox = d.Controls.OfType(Of TextBox).FirstOrDefault
                                   If box Is Nothing Then
                                       Asked = String.Join(" ", d.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                       d.Close()
                                   Else
                                       box.Text = Name
                                       d.AcceptButton.PerformClick()
                                   End If
                               Next
                           End Sub
        Try
            Using fb As New FolderBrowser
                fb.Show()
                fb.SelectedPath = Folder
                Application.DoEvents()
                Assert.Equal(Folder, fb.SelectedPath)
                Dim btn As Button = DirectCast(fb.Controls.Find("btnNewFolder", True)(0), Button)
                t.Start()
                ' A file holds the name: the folder cannot be made, which is told, and nothing changes.
                btn.PerformClick()
                Assert.NotNull(Asked)
                Assert.Equal(Folder, fb.SelectedPath)
                Assert.Equal({"taken"}, Directory.GetFileSystemEntries(Folder).Select(Function(e) Path.GetFileName(e)))
                Name = "new"
                btn.PerformClick()
                Assert.True(Directory.Exists(Path.Combine(Folder, "new")))
                Assert.Equal(Path.Combine(Folder, "new"), fb.SelectedPath)
                fb.Close()
            End Using
        Finally
            t.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
