''' <summary>
''' Exercises the Main language editor form against a temporary .lng file. The constructor writes a
''' German file with a remark line and four key lines and points the shared settings at it; each
''' test then opens, filters, edits or saves through the form's controls. Dispose frees the form and
''' deletes the folder. Because settings is the shared default instance, tests that need another
''' file override Filename before the editor reads it.
''' </summary>
Public Class MainTests
  Implements IDisposable

  Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "lng" & Guid.NewGuid().ToString("N"))
  Private ReadOnly editor As New Main()
  ''' <summary>
  ''' Default is one shared instance, so values set here reach the editor directly; the constructor
  ''' resets Filename and PendingOnly before every test.
  ''' </summary>
  Private ReadOnly settings As Global.Language_Editor.My.MySettings = Global.Language_Editor.My.MySettings.Default

  Public Sub New()
    Directory.CreateDirectory(folder)
    settings.Filename = Path.Combine(folder, "German.lng")
    settings.PendingOnly = False
    File.WriteAllText(settings.Filename, ";First remark" & vbCrLf & vbCrLf & "File = Datei" & vbCrLf & "Open = " & vbCrLf & "Save = Speichern" & vbCrLf & "a = b = c" & vbCrLf)
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    editor.Dispose()
    Directory.Delete(folder, True)
  End Sub

  <Fact>
  Public Sub OpenFillsRowsAndRemarks()
    editor.Open()
    Assert.Equal(3, editor.Dgv.Rows.Count)
    Assert.Equal("Save", editor.Dgv.Rows(2).Cells(0).Value)
    Assert.Equal("Speichern", editor.Dgv.Rows(2).Cells(1).Value)
    Assert.Equal("First remark", editor.txtRemark.Text.Trim())
    Assert.Equal("German", editor.Dgv.Columns(1).HeaderText)
    Assert.Equal("3 items", editor.tslCount.Text)
  End Sub

  <Fact>
  Public Sub FilterAndPendingOnlyHideRows()
    editor.Open()
    editor.txtFilter.Text = "speich"
    ' "speich" matches "Speichern" despite the case difference, leaving one of the three rows
    ' visible.
    Assert.Equal("1 of 3 items", editor.tslCount.Text)
    Assert.True(editor.Dgv.Rows(2).Visible)
    editor.txtFilter.Text = ""
    editor.tsbPendingOnly.PerformClick()
    Assert.Equal("1 of 3 items", editor.tslCount.Text)
    ' With the filter cleared, pending only leaves just the Open row, whose translation is empty.
    Assert.True(editor.Dgv.Rows(1).Visible)
    Assert.False(editor.Dgv.Rows(0).Visible)
  End Sub

  <Fact>
  Public Sub SaveWritesEditedTranslations()
    editor.Open()
    editor.Dgv.Rows(1).Cells(1).Value = "Öffnen"
    editor.Save()
    ' A second form reads the file back from disk, so this checks what Save actually wrote, remark
    ' included.
    Dim reopened As New Main()
    reopened.Open()
    Assert.Equal("Öffnen", reopened.Dgv.Rows(1).Cells(1).Value)
    Assert.Equal("First remark", reopened.txtRemark.Text.Trim())
    reopened.Dispose()
  End Sub

  ''' <summary>
  ''' Open > English.lng with no language given leaves the template as it was, also when the editor closes.
  ''' </summary>
  <Fact>
  Public Sub EnglishTemplateIsNotSavedOverWithoutALanguage()
    settings.Filename = Path.Combine(folder, "English.lng")
    File.WriteAllText(settings.Filename, "File = File" & vbCrLf)
    ' PerformClick blocks while the modal dialogs are open, so this timer, ticking every 100 ms,
    ' answers them from the message loop.
    Using answer As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
      AddHandler answer.Tick, Sub()
                                ' The file dialog opens the file it shows; the language prompt is cancelled.
                                For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                  If f.Text = "Open" Then f.AcceptButton.PerformClick() : Exit For
                                  If f IsNot editor Then f.CancelButton.PerformClick() : Exit For
                                Next
                              End Sub
      editor.Show()
      editor.tsbOpen.PerformClick()
    End Using
    editor.Dgv.Rows(0).Cells(1).Value = "Datei"
    editor.Close()
    ' Closing with an edited cell must still leave the template's text unchanged.
    Assert.Equal("File = File", File.ReadAllText(Path.Combine(folder, "English.lng")).Trim())
  End Sub

  <Fact>
  Public Sub UnreadableFileIsNotOverwritten()
    settings.Filename = Path.Combine(folder, "Missing.lng")
    editor.Open()
    ' Open clears Filename on a file it cannot read, which leaves Save with no target.
    Assert.Equal("", settings.Filename)
    editor.Save()
    Assert.False(File.Exists(Path.Combine(folder, "Missing.lng")))
  End Sub

End Class
