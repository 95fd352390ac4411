Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class Magnatic

  ''' <summary>
  ''' Only the text is sent. The Id is the row's link path, which Download appends to the host.
  ''' </summary>
  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    ' Cont becomes True only once a row has been added without a stop signal, so a page with no
    ' matching links returns False.
    Dim Cont As Boolean

    ' Example: text "foo", page 1 gives cgi/abnzb_show.pl?what=search&q=foo&page=1
    Dim u As New Url("www.magnatic.com/cgi/abnzb_show.pl")
    u("what") = "search"
    u("q") = Uri.EscapeDataString(Text.Trim())
    u("page") = Page.ToString()

    Dim Html As String = Common.GetHtml(u.Text, System.Text.Encoding.UTF8)
    Dim r As New Garviza.Common.XmlParser(Html)
    '  <tr><td><a href="/cgi/abnzb_get.pl?id=1001">Subject</a></td><td>alt.binaries.x</td><td>700 MB</td><td>3.5 d</td></tr>
    Do While r.Read()
      ' Any exception while reading a row, such as a missing cell or size text that does not
      ' parse, is swallowed and reading resumes at the next node; that row is never added.
      Try
        Select Case r.Name
          Case "a"
            If r.Attributes("href").StartsWith("/cgi/abnzb_get.pl") Then
              Dim c As New Result(Me)
              c._Id = r.Attributes("href")
              c.SetSubject(r.Text)
              ' Each Goto jumps to the next td after the link, so the cells must come as group,
              ' size, age; another order would file sizes as newsgroups.
              r.Goto("td")
              c.SetNewsgroup(r.Text)
              r.Goto("td")
              c.SetSize(r.Text)
              r.Goto("td")
              c.SetDateByAge(r.Text)

              ' MaxReached or TooOld returns False at once, leaving the rest of the page unread.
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
