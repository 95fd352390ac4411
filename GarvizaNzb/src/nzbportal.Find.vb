Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class NzbPortal

  ''' <summary>
  ''' Only the text is sent. The Id is the value of the row's x.php link.
  ''' </summary>
  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    ' Cont becomes True only after a row is added, so a page without x.php links returns False.
    Dim Cont As Boolean

    ' Example: text "foo", page 1 gives index.php?search=foo&page=1
    Dim u As New Url("nzb-portal.nl/index.php")
    u("search") = Uri.EscapeDataString(Text.Trim())
    u("page") = Page.ToString()

    Dim Html As String = Common.GetHtml(u.Text, System.Text.Encoding.UTF8)
    Dim r As New Garviza.Common.XmlParser(Html)
    '  <tr><td><a href="x.php?id=1001">Subject</a></td><td>Poster</td><td>700 MB</td>
    '      <td>alt.binaries.x</td><td>3.5 d</td></tr>
    Do While r.Read()
      ' A row that throws partway, such as when Goto finds too few cells, is skipped and never
      ' added.
      Try
        Select Case r.Name
          Case "a"
            If r.Attributes("href").StartsWith("x.php?id=") Then
              Dim c As New Result(Me)
              ' Substring(9) drops the nine characters of "x.php?id=", so "x.php?id=1001" gives Id
              ' "1001".
              c._Id = r.Attributes("href").Substring(9)
              c.SetSubject(r.Text)
              ' The cells here come as poster, size, group, age, unlike the other sites, so each
              ' Goto must keep this order.
              r.Goto("td")
              c._Poster = r.Text
              r.Goto("td")
              c.SetSize(r.Text)
              r.Goto("td")
              c.SetNewsgroup(r.Text)
              r.Goto("td")
              c.SetDateByAge(r.Text)

              ' A stop signal returns False at once. Otherwise Cont records that this page still
              ' gave rows.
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
