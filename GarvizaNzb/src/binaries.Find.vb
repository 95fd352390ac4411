Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class Binaries

  ''' <summary>
  ''' Only the text is sent, as Capability names no search filter; the age and the maximum are
  ''' applied by the result list as the rows come in, newest first.
  ''' </summary>
  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    Dim Cont As Boolean

    ' Example: text "foo bar", page 2 gives search?q=foo%20bar&p=2
    Dim u As New Url("www.binaries.nl/search")
    u("q") = Uri.EscapeDataString(Text.Trim())
    u("p") = Page.ToString()

    Dim Html As String = Common.GetHtml(u.Text, System.Text.Encoding.UTF8)
    Dim r As New Garviza.Common.XmlParser(Html)
    '  <tr><td><a class="nzb" href="/nzb/1001">Subject</a></td><td><a href="/group/alt.binaries.x">alt.binaries.x</a></td>
    '      <td><a href="/poster/...">Poster</a></td><td>700 MB</td><td>3.5 d</td></tr>
    Do While r.Read()
      Try
        Select Case r.Name
          Case "a"
            If r.Attributes("href").StartsWith("/nzb/") Then
              Dim c As New Result(Me)
              c._Id = r.Attributes("href").Substring(5)
              c.SetSubject(r.Text)
              r.Goto("a")
              c.SetNewsgroup(r.Text)
              r.Goto("a")
              c._Poster = r.Text
              r.Goto("td")
              c.SetSize(r.Text)
              r.Goto("td")
              c.SetDateByAge(r.Text)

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
