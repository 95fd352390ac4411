''' <summary>
''' FileWriter and FileReader keep data in a file of their own.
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

End Class
