' An editor for .lng translation files, which hold ";" remark lines followed by "key =
' translation" lines. Open loads the file named in My.Settings.Filename into the remark box and a
' two-column grid, Save writes both back in the same layout, and FilterRows hides grid rows by the
' pending-only toggle and the filter text. My.Settings.Filename is the shared state: the toolbar
' handlers set it before calling Open or Save, and while it is empty both do nothing. Window
' layout, splitter, filter and toggle are kept in My.Settings between sessions.
Option Compare Text

Imports System.IO
Imports System.Text

Public Class Main

#Region " Constructor "

  ''' <summary>
  ''' The filter and toggle are restored before Open, so the FilterRows call at the end of Open
  ''' already applies them to the loaded rows.
  ''' </summary>
  Private Sub Main_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    Location = My.Settings.Location
    Size = My.Settings.Size
    WindowState = CType(My.Settings.WindowState, FormWindowState)
    spcMain.SplitterDistance = CInt(My.Settings.SplitterDistance)
    tsbPendingOnly.Checked = My.Settings.PendingOnly
    txtFilter.Text = My.Settings.Filter
    Me.Open()
  End Sub


  ''' <summary>
  ''' The file is saved before the layout is stored. Location and size are kept only in the Normal
  ''' state, so closing while maximized or minimized keeps the last restored bounds. The splitter
  ''' distance is stored as a string and converted back with CInt on load.
  ''' </summary>
  Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
    Me.Save()
    My.Settings.SplitterDistance = CStr(spcMain.SplitterDistance)
    If (WindowState = FormWindowState.Normal) Then
      My.Settings.Location = Location
      My.Settings.Size = Size
    End If
    My.Settings.WindowState = CInt(WindowState)
  End Sub

#End Region

#Region " Event Handler "

  Private Sub tsbOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbOpen.Click
    ' Pending edits are written to the current file before Open replaces the grid contents.
    Me.Save()

    Dim dlg As New OpenFileDialog()
    dlg.Filter = "Language Files (*.lng)|*.lng"
    If (My.Settings.Filename <> "") Then
      dlg.FileName = My.Settings.Filename
    Else
      ' With no previous file, the dialog starts in a subfolder of Program Files and falls back to
      ' Program Files itself if building that path throws.
      Try
        dlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\Altavik\Language"
      Catch
        dlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
      End Try
    End If

    If (dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
      My.Settings.Filename = dlg.FileName
      Me.Open()
      ' Option Compare Text makes this match case-insensitive. The English template is never saved
      ' over: input "french" redirects saving to "French.lng" in the same folder; no input leaves no
      ' file to save to until Save names one.
      If (Path.GetFileNameWithoutExtension(My.Settings.Filename) = "English") Then
        Dim strLanguage As String = InputBox("Please enter the name of your language:").Trim
        If (strLanguage <> "") Then
          ' Only the first letter is raised: "french" becomes "French", and the rest stays as
          ' typed.
          strLanguage = strLanguage.Substring(0, 1).ToUpper & strLanguage.Substring(1)
          My.Settings.Filename = Path.GetDirectoryName(My.Settings.Filename) & "\" & strLanguage & ".lng"
          Me.SetLanguageColumnHeader()
        Else
          My.Settings.Filename = ""
        End If
      End If
    End If
  End Sub


  Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSave.Click
    Dim dlg As New SaveFileDialog()
    dlg.Filter = "Language Files (*.lng)|*.lng"
    dlg.FileName = My.Settings.Filename
    If (dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
      My.Settings.Filename = dlg.FileName
      Me.Save()
    End If
  End Sub


  Private Sub tsbPendingOnly_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPendingOnly.Click
    ' The checked state is flipped and stored here, then the rows are filtered again with it.
    tsbPendingOnly.Checked = Not (tsbPendingOnly.Checked)
    My.Settings.PendingOnly = tsbPendingOnly.Checked
    Me.FilterRows()
  End Sub


  Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFilter.TextChanged
    ' Each change stores the filter text and filters the rows again.
    My.Settings.Filter = txtFilter.Text
    Me.FilterRows()
  End Sub


  Private Sub tsbClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbClear.Click
    ' Clearing the text raises TextChanged, which stores the empty filter and shows all rows
    ' again.
    txtFilter.Text = ""
  End Sub


  Private Sub spcMain_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles spcMain.SplitterMoved
    Dgv.Select()
  End Sub


#Region " Help "

  Private Sub tsbHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHelp.Click
    Dim hlp As New StringWriter()
    hlp.WriteLine("Always use the english template as source for your translation. You will then be asked to enter the name of your native language.")
    hlp.WriteLine()
    hlp.WriteLine("{#} are place-holders for variables inserted at runtime. Put them into your translation at an appropriate place.")
    hlp.WriteLine()
    hlp.WriteLine("| is a place-holder for a line break or separator for buttons.")
    hlp.WriteLine()
    hlp.WriteLine("Enter your remarks in the textbox at the window bottom.")
    MsgBox(hlp.ToString, MsgBoxStyle.Information)
  End Sub

#End Region

#Region " DGV Events "

  Private Sub Dgv_UserDeletingRow(ByVal sender As Object, ByVal e As DataGridViewRowCancelEventArgs) Handles Dgv.UserDeletingRow
    ' Any answer other than Yes cancels. Dgv_KeyDown also calls this with its own event args to
    ' ask about each row.
    If (MsgBox("Do you really want to delete the current row?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes) Then e.Cancel = True
  End Sub


  Private Sub Dgv_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Dgv.KeyDown
    ' The grid deletes no rows by itself (AllowUserToDeleteRows is off: Mono's grid would delete them
    ' on the Delete key whatever e.Handled says), so the key asks through UserDeletingRow here and
    ' removes the rows itself.
    If (e.KeyCode = Keys.Delete AndAlso Not Dgv.IsCurrentCellInEditMode AndAlso Dgv.SelectedRows.Count > 0) Then
      e.Handled = True
      ' The selection is copied first, because removing rows changes SelectedRows during the loop.
      Dim rows(Dgv.SelectedRows.Count - 1) As DataGridViewRow
      Dgv.SelectedRows.CopyTo(rows, 0)
      For Each row As DataGridViewRow In rows
        Dim args As New DataGridViewRowCancelEventArgs(row)
        Dgv_UserDeletingRow(Dgv, args)
        If (Not args.Cancel) Then Dgv.Rows.Remove(row)
      Next
    End If
  End Sub

#End Region

#End Region

#Region " Methods "

  ''' <summary>
  ''' Remark lines lose their ";" and are trimmed. Other lines are split on " = ": one part adds a
  ''' row with the key only, two parts add key and translation, and lines with a blank key or three
  ''' or more parts, such as "a = b = c", are dropped. If reading fails, the file name is cleared so
  ''' no later Save overwrites the file, and rows read before the failure stay in the grid.
  ''' </summary>
  Public Sub Open()
    If (My.Settings.Filename <> "") Then
      Dim srIn As StreamReader = Nothing

      txtRemark.Clear()
      Dgv.Rows.Clear()

      ' FilterRows, called at the end, turns the vertical scroll bar back on.
      Dgv.ScrollBars = ScrollBars.None
      Try
        srIn = New StreamReader(My.Settings.Filename, System.Text.Encoding.Default)
        While (srIn.Peek >= 0)
          Dim strLine As String = srIn.ReadLine
          If (strLine.StartsWith(";")) Then
            txtRemark.AppendText(strLine.Substring(1).Trim & vbCrLf)
          Else
            Dim strToken() As String = Split(strLine, " = ", , CompareMethod.Text)
            If (strToken.Length > 0) Then
              strToken(0) = strToken(0).Trim
              If (strToken(0).Length > 0) Then
                Select Case (strToken.Length)
                  Case 1 : Dgv.Rows.Add(strToken(0))
                  Case 2 : Dgv.Rows.Add(strToken(0), strToken(1).Trim)
                End Select
              End If
            End If
          End If
        End While
      Catch
        My.Settings.Filename = ""
      Finally
        If (srIn IsNot Nothing) Then srIn.Close()
      End Try

      Me.SetLanguageColumnHeader()
      Me.FilterRows()
    End If
  End Sub


  ''' <summary>
  ''' The file is overwritten in the system default encoding, the same one Open reads. Blank remark
  ''' lines are dropped, and one empty line follows the remarks only if any were written. A row with
  ''' no translation is written as "key = ", which Open reads back as a key with an empty
  ''' translation.
  ''' </summary>
  Public Sub Save()
    If (My.Settings.Filename <> "") Then
      Dim swOut As New StreamWriter(My.Settings.Filename, False, System.Text.Encoding.Default)

      Dim added As Boolean
      For Each strLine As String In Split(txtRemark.Text, vbCrLf, , CompareMethod.Text)
        strLine = strLine.Trim
        If (strLine.Length > 0) Then
          swOut.Write(";")
          swOut.WriteLine(strLine)
          added = True
        End If
      Next
      If (added) Then swOut.WriteLine()

      For Each row As DataGridViewRow In Dgv.Rows
        swOut.Write(row.Cells(0).Value)
        swOut.Write(" = ")
        swOut.WriteLine(row.Cells(1).Value)
      Next

      swOut.Close()

      Me.SetLanguageColumnHeader()
    End If
  End Sub


  ''' <summary>
  ''' A row stays visible only if it passes both tests: its translation is empty or pending-only is
  ''' off, and the filter is empty or found, ignoring case, in the key or the translation. With 10
  ''' rows and 3 hidden the label reads "7 of 10 items"; with none hidden it reads "10 items".
  ''' </summary>
  Public Sub FilterRows()
    Dgv.ScrollBars = ScrollBars.None
    Dim intInvisibleCount As Integer
    For Each row As DataGridViewRow In Dgv.Rows
      Dim blnVisible As Boolean = (row.Cells(1).Value = "" Or Not (tsbPendingOnly.Checked))
      Dim blnFilterFound As Boolean = (txtFilter.Text.Length = 0) _
                                          OrElse InStr(CStr(row.Cells(0).Value), txtFilter.Text, CompareMethod.Text) > 0 _
                                          OrElse InStr(CStr(row.Cells(1).Value), txtFilter.Text, CompareMethod.Text) > 0
      If (blnVisible And blnFilterFound) Then
        row.Visible = True
      Else
        row.Visible = False
        intInvisibleCount += 1
      End If
    Next
    If (intInvisibleCount > 0) Then
      tslCount.Text = Dgv.Rows.Count - intInvisibleCount & " of " & Dgv.Rows.Count & " items"
    Else
      tslCount.Text = Dgv.Rows.Count & " items"
    End If
    Dgv.ScrollBars = ScrollBars.Vertical
  End Sub

  Public Sub SetLanguageColumnHeader()
    ' The second column is headed by the file's base name, so French.lng shows "French".
    Dgv.Columns(1).HeaderText = Path.GetFileNameWithoutExtension(My.Settings.Filename)
  End Sub

#End Region

End Class
