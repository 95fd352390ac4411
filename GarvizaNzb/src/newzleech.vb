' Lists newsgroups, with their numbers, from the options of the "group" select on the Newzleech
' page and caches them on the instance. Downloads an NZB by post id. Can also widen a short group
' name to a listed full name by pattern matching.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class Newzleech
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Newzleech"
    End Get
  End Property

  Public Overrides ReadOnly Property Capability() As Capabilities
    Get
      Return Capabilities.ListNewsgroup Or _
             Capabilities.SearchNewsgroup Or _
             Capabilities.SearchSize
    End Get
  End Property

  Friend Overrides Function List() As List(Of Newsgroup)
    Static l As New List(Of Newsgroup)

    If l.Count = 0 Then
      ' InGroupSelect is True only between the open and close tags of the "group" select, so options of
      ' any other select are ignored.
      Dim InGroupSelect As Boolean

      Dim Html As String = Common.GetHtml("http://www.newzleech.com/?b=1", System.Text.Encoding.UTF8)

      Dim r As New Garviza.Common.XmlParser(Html)
      ' <select name="group" size="1">
      '  <option value="3870938">.1.fbi.most.wanted</option>
      Do While r.Read()
        Select Case r.Name
          Case "select"
            If r.Attributes("name") = "group" Then
              InGroupSelect = True
            End If
          Case "option"
            If InGroupSelect Then
              ' CInt throws on a non-numeric value, and nothing here catches it, so the exception
              ' leaves List.
              Dim Number As Integer = CInt(r.Attributes("value"))
              ' Options whose value is zero or below are not taken as groups.
              If Number > 0 Then
                l.Add(New Newsgroup(r.Text, Number))
              End If
            End If
          Case "/select"
            InGroupSelect = False
        End Select
      Loop
    End If

    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    Dim Link As String = "http://www.newzleech.com/?m=gen&dl=1&post=" & Id
    Return Common.GetHtml(Link, System.Text.Encoding.UTF8)
  End Function

  ''' <summary>
  ''' Turns a dotted abbreviation into a Like pattern and returns the first group from List that
  ''' matches it, or n itself when none does.
  ''' </summary>
  Private Function LongNewsgroupName(ByVal n As String) As String
    Dim s As String = Nothing
    For Each c As Char In n
      If CStr(c) = "." Then
        ' A "*" before each dot lets every part stretch, so "a.b.x" becomes "a*.b*.x" and matches
        ' "alt.binaries.x". Other Like symbols in n, such as "#" or "?", keep their pattern
        ' meaning.
        s &= "*"
      End If
      s &= c
    Next

    For Each ng As Newsgroup In List()
      ' Like follows Option Compare Text here, so case is ignored.
      If ng.Name Like s Then
        Return ng.Name
      End If
    Next

    Return n
  End Function

End Class
