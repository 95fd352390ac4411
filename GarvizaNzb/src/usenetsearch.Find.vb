Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class UsenetSearch

  ''' <summary>
  ''' The group goes by name, as List gives it. A row's checkbox name is its Id.
  ''' </summary>
  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    Dim Cont As Boolean

    ' Example: text "foo", group alt.binaries.x, minimum 100 MB, age 30, page 1 gives
    ' search.php?q=foo&g=alt.binaries.x&minsize=100&age=30&p=1
    Dim u As New Url("www.usenetsearch.nl/search.php")
    u("q") = Uri.EscapeDataString(Text.Trim())
    u("g") = Common.Newsgroup
    If Common.SizeMB > 0 Then
      If Common.SizeMode = Common.SizeModes.Minimum Then
        u("minsize") = Common.SizeMB.ToString()
      Else
        u("maxsize") = Common.SizeMB.ToString()
      End If
    End If
    u("age") = Common.Age.ToString()
    u("p") = Page.ToString()

    Dim Html As String = Common.GetHtml(u.Text, System.Text.Encoding.Default)
    Dim r As New Garviza.Common.XmlParser(Html)
    '  <tr><td><input type="checkbox" name="1001" value="cid"></td><td class="subject">Subject</td>
    '      <td class="poster">Poster</td><td class="size">700 MB</td><td class="group">alt.binaries.x</td><td class="age">3.5 d</td></tr>
    Do While r.Read()
      Try
        Select Case r.Name
          Case "input"
            If r.Attributes("value") = "cid" Then
              Dim c As New Result(Me)
              c._Id = r.Attributes("name")
              r.Goto("td")
              c.SetSubject(r.Text)
              r.Goto("td")
              c._Poster = r.Text
              r.Goto("td")
              c.SetSize(r.Text)
              r.Goto("td")
              c.SetNewsgroup(r.Text)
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
