' Searches the NntpSearch site. List reads group names and numbers from the "group" select. Find
' turns Common.Newsgroup into a group number through List, builds a search URL from the text, the
' poster, age and size settings and a page number, and reads each result row into a Result added
' to the ResultList. Each result keeps an href as its id, which Download joins to the site root.
Option Compare Text
Option Strict On
Option Explicit On

Public Class NntpSearch
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "NntpSearch"
    End Get
  End Property

  Public Overrides ReadOnly Property Capability() As Capabilities
    Get
      Return Capabilities.ListNewsgroup Or _
             Capabilities.SearchNewsgroup Or _
             Capabilities.SearchPoster Or _
             Capabilities.SearchSize Or _
             Capabilities.ListPoster
    End Get
  End Property

  Friend Overrides Function List() As List(Of Newsgroup)
    Static l As New List(Of Newsgroup)

    If l.Count = 0 Then
      Dim InGroupSelect As Boolean

      Dim Link As String = "http://www.nntpsearch.nl/"
      Dim Html As String = Common.GetHtml(Link, System.Text.Encoding.Default)
      Dim r As New Garviza.Common.XmlParser(Html)
      'OptionList
      '  <select name="group" size="1">
      '    <option value="951714">.010.usenet.files</option>
      Do While r.Read()
        ' Any exception while handling an element is swallowed, so a malformed tag skips only that
        ' element.
        Try
          Select Case r.Name
            Case "select"
              If r.Attributes("name") = "group" Then
                InGroupSelect = True
              Else
                Continue Do
              End If
            Case "/select"
              InGroupSelect = False
            Case "option"
              If InGroupSelect Then
                ' Val reads the leading number and gives 0 for text without one, so a bad value is
                ' dropped by the check below instead of throwing.
                Dim Number As Integer = CInt(Val(r.Attributes("value")))
                If Number > 0 Then
                  l.Add(New Newsgroup(r.Text, Number))
                End If
              End If
          End Select
        Catch
        End Try
      Loop
    End If

    Return l
  End Function

  Friend Overrides Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As Garviza.Nzb.ResultList) As Boolean
    Dim Id As Integer = 0

    Dim Cont As Boolean
    ' An empty group means no group filter. Otherwise Id comes from the last listed group whose
    ' name equals it, ignoring case; if none matches, Id stays 0.
    If Common.Newsgroup <> "" Then
      For Each n As Newsgroup In List()
        If n.Name = Common.Newsgroup Then
          Id = n.Number
        End If
      Next
    End If

    Dim Link As String
    Link = "http://www.nntpsearch.nl/search/"
    ' Only spaces are escaped; the poster below is inserted as is.
    Link &= Text.Trim().Replace(" ", "%20") & "/"
    If Common.Poster = "" Then
      Link &= "-/"
    Else
      Link &= Common.Poster & "/"
    End If
    If Id = 0 Then
      Link &= "-/"
    Else
      Link &= Id.ToString() & "/"
    End If
    ' With Age 30, minimum size 100 MB and Page 1, the comma list below reads
    ' "1,0,0,30,100,0,0,25,0/". In maximum mode the size moves to the next slot.
    Link &= "allwords/agefirst/"
    Link &= "1,"   'Deleted
    Link &= "0,"   'Unfinished
    Link &= "0," 'complete with password, pltehra, pw, restricted
    Link &= Common.Age.ToString() & ","
    If Common.SizeMode = Common.SizeModes.Minimum Then
      Link &= Common.SizeMB.ToString() & ",0,"
    Else
      Link &= "0," & Common.SizeMB.ToString() & ","
    End If
    Link &= "0," 'dikte
    Link &= "25" 'Nrecs
    ' Callers count pages from 1, but the site is sent a 0-based page.
    Link &= String.Format(",{0}/", Page - 1)

    Dim Html As String = Common.GetHtml(Link, System.Text.Encoding.Default)
    ' Bold tags are removed before parsing, so the fixed Read counts below step through the page
    ' without them.
    Html = Html.Replace("<b>", "").Replace("</b>", "")

    Dim r As New Garviza.Common.XmlParser(Html)
    Do While r.Read()
      Try
        Select Case r.Name
          Case "input" 'Result Start
            ' Each "#" matches one digit, so only inputs named "check_" plus eight digits start a
            ' result.
            If r.Attributes("name") Like "check_########" Then
              Dim c As New Result(Me)

              ' The reads below are positional: subject, poster, link, size, group and age must
              ' follow the checkbox in this order.
              r.Read(2)                 'bold
              c.SetSubject(r.Text) 'Subject
              r.Read(8)                 'Bold
              c._Poster = r.Text 'Poster
              r.Goto("a")
              c._Id = r.Attributes("href")  'Link / id
              r.Goto("td")
              c.SetSize(r.Text) 'Size
              r.Goto("td")
              c.SetNewsgroup(r.Text.Replace(".snds.", ".sounds."))  'Newsgroup
              r.Goto("td")
              c.SetDateByAge(r.Text) 'Date / LinkText

              ' MaxReached or TooOld ends the search at once with False. Any other outcome records
              ' that a result was read, so the caller may ask for the next page.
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

  Friend Overrides Function Download(ByVal Id As String) As String
    Dim Link As String = "http://www.nntpsearch.nl/" & Id
    Return Common.GetHtml(Link, System.Text.Encoding.Default)
  End Function

End Class
