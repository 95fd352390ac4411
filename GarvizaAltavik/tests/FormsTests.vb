Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' MyForm's translation, the Files helper and MessageForm's answer.
''' </summary>
Public Class FormsTests

    <Fact>
    Public Sub TranslateReadsTheFileOfTheUiLanguage()
        Dim Folder As String = MyForm.LanguageFolder
        Directory.CreateDirectory(Folder)
        Dim Lng As String = Path.Combine(Folder, "German.lng")
        ' The Language Editor's format: remarks, "key = translation", an empty translation, and a
        ' line with two " = " that it drops.
        File.WriteAllLines(Lng, {";Translated by a test", "", "Yes = Ja", "Do you really want to delete?|Sure? = Wirklich löschen?|Sicher?", "Empty = ", "a = b = c"}, Text.Encoding.Default)
        Dim ui As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
            Assert.Equal("Ja", MyForm.Translate("Yes"))
            Assert.Equal("Wirklich löschen?|Sicher?", MyForm.Translate("Do you really want to delete?|Sure?"))
            Assert.Equal("Empty", MyForm.Translate("Empty"))
            Assert.Equal("a", MyForm.Translate("a"))
            Assert.Equal("No", MyForm.Translate("No"))

            ' A language without a file leaves every text as it is.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("fi-FI")
            Assert.Equal("Yes", MyForm.Translate("Yes"))

            ' The translation follows the UI language back.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-AT")
            Assert.Equal("Ja", MyForm.Translate("Yes"))
        Finally
            Thread.CurrentThread.CurrentUICulture = ui
            File.Delete(Lng)
        End Try
    End Sub

    <Fact>
    Public Sub CopyMoveCopiesMovesAndKeepsExistingTargets()
        Dim Folder As String = NewFolder()
        Try
            Dim a As String = Path.Combine(Folder, "a.txt")
            Dim b As String = Path.Combine(Folder, "b.txt")
            File.WriteAllText(a, "first")

            Assert.True(Files.CopyMove(a, b, False))
            Assert.True(File.Exists(a))
            Assert.True(Files.Compare(a, b))

            ' An existing target is left when "No to all" was chosen, replaced after "Yes to all".
            File.WriteAllText(a, "second")
            Dim Flags As Files.CopyMoveFlags = Files.CopyMoveFlags.Skip
            Assert.True(Files.CopyMove(a, b, False, Nothing, Flags))
            Assert.Equal("first", File.ReadAllText(b))
            Flags = Files.CopyMoveFlags.Overwrite
            Assert.True(Files.CopyMove(a, b, False, Nothing, Flags))
            Assert.Equal("second", File.ReadAllText(b))

            ' Without anyone to ask, the file goes in under a free name.
            Assert.True(Files.CopyMove(a, b, True, , , , True))
            Assert.False(File.Exists(a))
            Assert.Equal("second", File.ReadAllText(Path.Combine(Folder, "b (2).txt")))

            ' A folder moves with what it holds, but not into itself.
            Dim Sub1 As String = Path.Combine(Folder, "sub")
            Directory.CreateDirectory(Path.Combine(Sub1, "inner"))
            File.WriteAllText(Path.Combine(Sub1, "inner", "c.txt"), "c")
            Assert.False(Files.CopyMove(Sub1, Path.Combine(Sub1, "inner", "x"), True))
            Dim Sub2 As String = Path.Combine(Folder, "moved")
            Assert.True(Files.CopyMove(Sub1, Sub2, True))
            Assert.False(Directory.Exists(Sub1))
            Assert.Equal("c", File.ReadAllText(Path.Combine(Sub2, "inner", "c.txt")))

            ' A missing source fails.
            Assert.False(Files.CopyMove(Path.Combine(Folder, "none"), Path.Combine(Folder, "x"), False))
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesFilesAndFoldersEvenReadOnly()
        Dim Folder As String = NewFolder()
        Try
            Dim Inner As String = Path.Combine(Folder, "inner")
            Directory.CreateDirectory(Inner)
            Dim f As String = Path.Combine(Inner, "locked.txt")
            File.WriteAllText(f, "x")
            File.SetAttributes(f, FileAttributes.ReadOnly)
            Dim g As String = Path.Combine(Folder, "plain.txt")
            File.WriteAllText(g, "y")
            File.SetAttributes(g, FileAttributes.ReadOnly)

            Assert.True(Files.Delete(g))
            Assert.False(File.Exists(g))
            Assert.True(Files.Delete(Inner))
            Assert.False(Directory.Exists(Inner))
            ' What is not there can't be deleted.
            Assert.False(Files.Delete(g))
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Library > Edit > Add walks the folder with FileEnum, subfolders too; one that cannot be read
    ''' yields nothing.
    ''' </summary>
    <Fact>
    Public Sub FileEnumWalksSubfoldersAndYieldsNothingForAMissingFolder()
        Dim Folder As String = NewFolder()
        Try
            Directory.CreateDirectory(Path.Combine(Folder, "sub"))
            File.WriteAllText(Path.Combine(Folder, "sub", "a.txt"), "a")
            Assert.Equal({"a.txt"}, New Garviza.Common.FileEnum(Folder, True).Cast(Of Garviza.Common.FileItem).Select(Function(f) f.Name))
            Assert.Empty(New Garviza.Common.FileEnum(Path.Combine(Folder, "missing"), True))
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub MessageFormReturnsTheClickedButton()
        ' The button's text as the caller wrote it.
        Assert.Equal("File", Answer("Delete?|Choose", "Library|File|Cancel", Sub(f) Click(f, "File")))
        ' Closing without a click gives the last button.
        Assert.Equal("No", Answer("Quit?", "Yes|No", Sub(f) f.Close()))
    End Sub

    Private Shared Function Answer(ByVal Text As String, ByVal Buttons As String, ByVal Act As Action(Of Form)) As String
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   ' Only this test's message, should another test show one meanwhile.
                                   If TypeOf f Is MessageForm AndAlso f.Controls.Find("labText", True)(0).Text.StartsWith(Text.Split("|"c)(0)) Then
                                       t.Stop()
                                       Act(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            Return MessageForm.Open(Text, Buttons, MessageForm.Images.Question, Nothing)
        Finally
            t.Dispose()
        End Try
    End Function

    Private Shared Sub Click(ByVal Form As Form, ByVal Text As String)
        For Each b As Button In Form.Controls.Find("flpButtons", True)(0).Controls
            If b.Text = Text Then b.PerformClick()
        Next
    End Sub

    Private Shared Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "altavik-files-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

End Class
