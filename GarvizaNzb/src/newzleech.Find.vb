Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class Newzleech

  ''' <summary>
  ''' The group goes by its number from List. Rows show short group names ("a.b.m.anime"), which
  ''' LongNewsgroupName expands from List.
  ''' </summary>
  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    Dim Id As Integer = 0

    Dim Cont As Boolean
    If Common.Newsgroup <> "" Then
      For Each n As Newsgroup In List()
        If n.Name = Common.Newsgroup Then
          Id = n.Number
        End If
      Next
    End If

    ' Example: text "foo", group 3870938, minimum 100 MB, age 30, page 1 gives
    ' ?q=foo&group=3870938&minsize=100&age=30&p=1
    Dim u As New Url("www.newzleech.com/")
    u("q") = Uri.EscapeDataString(Text.Trim())
    If Id > 0 Then
      u("group") = Id.ToString()
    End If
    If Common.SizeMB > 0 Then
      If Common.SizeMode = Common.SizeModes.Minimum Then
        u("minsize") = Common.SizeMB.ToString()
      Else
        u("maxsize") = Common.SizeMB.ToString()
      End If
    End If
    u("age") = Common.Age.ToString()
    u("p") = Page.ToString()

    Dim Html As String = Common.GetHtml(u.Text, System.Text.Encoding.UTF8)
    Dim r As New Garviza.Common.XmlParser(Html)
    '  <tr><td class="check"><input type="checkbox" name="binary[]" value="1001"></td>
    '      <td class="subject"><a href="?p=1001">Subject</a></td><td class="size">700 MB</td>
    '      <td class="group">a.b.x</td><td class="age">3.5 d</td></tr>
    Do While r.Read()
      Try
        Select Case r.Name
          Case "input"
            If r.Attributes("name") = "binary[]" Then
              Dim c As New Result(Me)
              c._Id = r.Attributes("value")
              r.Goto("a")
              c.SetSubject(r.Text)
              r.Goto("td")
              c.SetSize(r.Text)
              r.Goto("td")
              c.SetNewsgroup(LongNewsgroupName(r.Text))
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
