Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class NzbIndex

  ''' <summary>
  ''' The group goes by its hash from List; pages count from 0. The Id is the row's complete
  ''' download link.
  ''' </summary>
  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    ' Id stays empty when no newsgroup is set or the name is not in List; g[] is then left out, so
    ' every group is searched.
    Dim Id As String = ""

    Dim Cont As Boolean
    If Common.Newsgroup <> "" Then
      For Each n As Newsgroup In List()
        ' The comparison follows Option Compare Text, so case is ignored.
        If n.Name = Common.Newsgroup Then
          Id = Hashes(n.Name)
        End If
      Next
    End If

    ' Example: text "foo", group hash cf2e..., poster "joe", maximum 100 MB, age 30, page 1 gives
    ' search/?q=foo&g[]=cf2e...&poster=joe&maxsize=100&age=30&p=0
    Dim u As New Url("www.nzbindex.nl/search/")
    u("q") = Uri.EscapeDataString(Text.Trim())
    If Id <> "" Then
      u("g[]") = Id
    End If
    If Common.Poster <> "" Then
      u("poster") = Uri.EscapeDataString(Common.Poster)
    End If
    If Common.SizeMB > 0 Then
      If Common.SizeMode = Common.SizeModes.Minimum Then
        u("minsize") = Common.SizeMB.ToString()
      Else
        u("maxsize") = Common.SizeMB.ToString()
      End If
    End If
    u("age") = Common.Age.ToString()
    ' Page 1 becomes p=0 and page 2 becomes p=1.
    u("p") = (Page - 1).ToString()

    Dim Html As String = Common.GetHtml(u.Text, System.Text.Encoding.UTF8)
    Dim r As New Garviza.Common.XmlParser(Html)
    '  <span class="count">11</span>
    '  <tr><td><input type="checkbox" name="r[]" value="1001"></td>
    '      <td><label for="box1001">Subject</label><div><a href="http://www.nzbindex.nl/download/1001/">Download</a></div></td>
    '      <td>700 MB</td><td>Poster</td><td>alt.binaries.x</td><td>3.5 d</td></tr>
    Do While r.Read()
      ' An exception while reading a row is swallowed, so a row that breaks partway through is
      ' dropped and reading goes on.
      Try
        Select Case r.Name
          Case "span"
            If r.Attributes("class") = "count" Then
              ' Val reads only the leading number, so "11 results" gives 11 and text without
              ' leading digits gives 0. The count is kept apart from the rows added.
              Results._RemoteCount = CInt(Val(r.Text))
            End If
          Case "input"
            If r.Attributes("name") = "r[]" Then
              Dim c As New Result(Me)
              ' The checkbox value is never read. The reader moves past it to the label for the
              ' subject, then to the link for the Id.
              r.Goto("label")
              c.SetSubject(r.Text)
              r.Goto("a")
              c._Id = r.Attributes("href")
              ' The cells after the link must come as size, poster, group, age.
              r.Goto("td")
              c.SetSize(r.Text)
              r.Goto("td")
              c._Poster = r.Text
              r.Goto("td")
              c.SetNewsgroup(r.Text)
              r.Goto("td")
              c.SetDateByAge(r.Text)

              ' MaxReached or TooOld returns False at once. Any other answer lets paging go on.
              Select Case Results.Add(c)
                Case ResultList.AddInfo.MaxReached, ResultList.AddInfo.TooOld
                  Return False
                Case Else
                  Cont = True
              End Select
            End If
        End Select
      Catch
      End Try
    Loop

    Return Cont
  End Function

End Class
