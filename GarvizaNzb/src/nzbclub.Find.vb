Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class NzbClub

  ''' <summary>
  ''' Sizes go by the site's size id (GetSizeId); the page tells the total number of matches.
  ''' </summary>
  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    Dim Cont As Boolean

    ' Example: text "foo", group alt.binaries.x, poster "joe", minimum 20 MB, age 30, page 1 gives
    ' search.aspx?q=foo&qg=alt.binaries.x&qfrom=joe&szmin=11&age=30&p=1
    Dim u As New Url("www.nzbclub.com/search.aspx")
    u("q") = Uri.EscapeDataString(Text.Trim())
    u("qg") = Common.Newsgroup
    If Common.Poster <> "" Then
      u("qfrom") = Uri.EscapeDataString(Common.Poster)
    End If
    Dim SizeId As Integer = GetSizeId(Common.SizeMB)
    If SizeId > 0 Then
      If Common.SizeMode = Common.SizeModes.Minimum Then
        u("szmin") = SizeId.ToString()
      Else
        u("szmax") = SizeId.ToString()
      End If
    End If
    u("age") = Common.Age.ToString()
    u("p") = Page.ToString()

    Dim Html As String = Common.GetHtml(u.Text, System.Text.Encoding.UTF8)
    Dim r As New Garviza.Common.XmlParser(Html)
    '  <span class="total">11</span>
    '  <div class="project"><input type="checkbox" name="cid" value="1001"/>
    '    <a class="subject" href="/nzb_view/1001">Subject</a> <span class="size">700 MB</span>
    '    <a class="poster" href="...">Poster</a> <a class="group" href="...">alt.binaries.x</a> <span class="age">3.5 d</span></div>
    Do While r.Read()
      Try
        Select Case r.Name
          Case "span"
            If r.Attributes("class") = "total" Then
              Results._RemoteCount = CInt(Val(r.Text))
            End If
          Case "input"
            If r.Attributes("name") = "cid" Then
              Dim c As New Result(Me)
              c._Id = r.Attributes("value")
              r.Goto("a")
              c.SetSubject(r.Text)
              r.Goto("span")
              c.SetSize(r.Text)
              r.Goto("a")
              c._Poster = r.Text
              r.Goto("a")
              c.SetNewsgroup(r.Text)
              r.Goto("span")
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
