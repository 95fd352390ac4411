' Lists newsgroups from the options of the "g" select on the UsenetSearch page and caches them on
' the instance. Downloads an NZB through a query string built around the id.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class UsenetSearch
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Usenetsearch"
    End Get
  End Property

  Public Overrides ReadOnly Property Capability() As Capabilities
    Get
      Return Capabilities.ListNewsgroup Or _
             Capabilities.SearchNewsgroup Or _
             Capabilities.SearchSize Or _
             Capabilities.ListPoster
    End Get
  End Property

  Friend Overrides Function List() As List(Of Newsgroup)
    Static l As New List(Of Newsgroup)

    If l.Count = 0 Then
      ' True only inside the "g" select, so options of any other select are ignored.
      Dim InGroupSelect As Boolean

      Dim Link As String = "http://www.usenetsearch.nl/"
      Dim Html As String = Common.GetHtml(Link, System.Text.Encoding.Default)

      Dim r As New Garviza.Common.XmlParser(Html)
      'OptionList
      '  <select name="g" size="1">
      '    <option value="154516">.120 news 3-4</option>
      Do While r.Read()
        Select Case r.Name
          Case "select"
            If r.Attributes("Name") = "g" Then
              InGroupSelect = True
            End If
          Case "/select"
            InGroupSelect = False
          Case "option"
            If InGroupSelect Then
              ' The group name comes from the option's value attribute, not its text, and options
              ' with an empty name are dropped.
              Dim g As New Newsgroup(r.Attributes("value"))
              If g.Name() <> "" Then
                l.Add(g)
              End If
            End If
        End Select
      Loop
    End If

    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    ' The id comes before "=cid", so an Id of "123" gives the query "123=cid".
    Dim Link As String = "http://www.usenetsearch.nl/nzb.php?" & Id & "=cid"
    Return Common.GetHtml(Link, System.Text.Encoding.Default)
  End Function

End Class
