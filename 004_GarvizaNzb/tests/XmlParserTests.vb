Public Class XmlParserTests

    <Fact>
    Public Sub XmlParser_ReadsForgivingHtml()
        Dim Html As String = "<!DOCTYPE html><HTML><!-- <a href=""x"">no</a> --><script>if (a<b) w('<a href=y>');</script>" &
                             "<A HREF=/browse.php?bg=1 Class='usenetgroup'>alt.binaries.x &amp; y</A><br/>" & vbLf &
                             "<input id=""group_7"" value=""7"" checked />  <label>multimedia</label></body>"
        Dim r As New Garviza.Common.XmlParser(Html)

        Assert.True(r.Goto("a"))
        Assert.Equal("/browse.php?bg=1", r.Attributes("href"))
        Assert.Equal("usenetgroup", r.Attributes("CLASS"))
        Assert.Equal("", r.Attributes("style"))
        Assert.Equal("alt.binaries.x & y", r.Text)

        ' Closing tags count as reads
        Assert.True(r.Read(2))
        Assert.Equal("br", r.Name)
        Assert.True(r.Read())
        Assert.Equal("input", r.Name)
        Assert.Equal("7", r.Attributes("value"))
        Assert.Equal("multimedia", r.Text)
        Assert.True(r.Read(2))
        Assert.Equal("/label", r.Name)
        Assert.False(r.Read(2))
    End Sub

    <Fact>
    Public Sub File_ReadsAnNzb_KeepingOnlyClosedFiles()
        Dim Xml As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<!DOCTYPE nzb>" & vbLf &
            "<nzb><file poster=""Joe &lt;joe@example.com&gt;"" date=""86400"" subject=""&quot;a.rar&quot; (1/2)"">" &
            "<groups><group>alt.binaries.test</group></groups><segments>" &
            "<segment bytes=""200"" number=""2"">b@example.com</segment>" &
            "<segment bytes=""100"" number=""1"">a@example.com</segment></segments></file>" &
            "<file subject=""unclosed""></nzb>"
        Dim f As New File(Xml)

        Assert.Single(f.Items)
        Dim i As File.Item = f.Items(0)
        Assert.Equal("""a.rar"" (1/2)", i.Subject)
        Assert.Equal("Joe <joe@example.com>", i.Poster)
        Assert.Equal(New Date(1970, 1, 2), i.Date)
        Assert.Equal({"alt.binaries.test"}, i.Newsgroups)
        Assert.Equal({"<a@example.com>", "<b@example.com>"}, i.Segments.Select(Function(g) g.Id))
        Assert.Equal(300L, f.Bytes)
    End Sub

End Class
