''' <summary>
''' FileWriter and FileReader keep data in a file of their own; FileEnum walks a folder.
''' </summary>
Public Class FilesTests

    <Fact>
    Public Sub WriterAndReaderGiveBackWhatWasWritten()
        Dim Name As String = Path.Combine(Path.GetTempPath(), "common-file-" & Guid.NewGuid.ToString("N"))
        Dim Third As Double = 1 / 3
        Try
            Dim fw As New FileWriter(Name)
            fw.Write(Third)
            fw.Write(Color.FromArgb(255, 51, 102, 153))
            fw.Write(Color.Red)
            fw.Close()
            Dim fr As New FileReader(Name)
            ' A Double keeps all its digits, and a colour made of its ARGB values comes back whole.
            Dim Back As Double = fr.ReadDouble
            Assert.Equal(Third, Back)
            Assert.Equal(Color.FromArgb(255, 51, 102, 153).ToArgb, fr.ReadColor.ToArgb)
            Assert.Equal(Color.Red, fr.ReadColor)
            Assert.False(fr.Readable)
            fr.Close()
        Finally
            File.Delete(Name)
        End Try
    End Sub

    <Fact>
    Public Sub FileEnumCountsEachPassAlone()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "common-enum-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "sub"))
        File.WriteAllText(Path.Combine(Folder, "a.txt"), "")
        File.WriteAllText(Path.Combine(Folder, "sub", "b.txt"), "")
        Try
            Dim fe As New FileEnum(Folder, True)
            Assert.Equal(2, fe.Cast(Of FileItem).Count)
            Assert.Equal(2, fe.Count)
            ' The second pass replays the files found and counts them again from zero.
            Assert.Equal(2, fe.Cast(Of FileItem).Count)
            Assert.Equal(2, fe.Count)
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
