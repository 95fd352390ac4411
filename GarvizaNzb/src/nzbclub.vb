' Lists newsgroups from the NzbClub group page, keeping only anchors of class "usenetgroup", and
' caches them on the instance. Downloads an NZB by id. Also maps a size in MB to a numbered size
' choice.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class NzbClub
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "NzbClub"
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
      Const Link As String = "http://www.nzbclub.com/usenetgroups.aspx"
      Dim Html As String = Common.GetHtml(Link, System.Text.Encoding.UTF8)

      'UsenetGroupsList
      '  <a href="../search.aspx?q=.30.sound" class="usenetgroup">.30.sound</a>

      Dim r As New Garviza.Common.XmlParser(Html)
      Do While r.Read()
        Select Case r.Name
          Case "a"
            ' Option Compare Text makes this class check ignore case.
            If r.Attributes("class") = "usenetgroup" Then
              l.Add(New Newsgroup(r.Text))
            End If
        End Select
      Loop
    End If

    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    Dim Link As String = "http://www.nzbclub.com/nzbdownload.aspx?cid=" & Id
    Return Common.GetHtml(Link, System.Text.Encoding.UTF8)
  End Function

  ''' <summary>
  ''' Returns 8 plus the index of the first threshold at or above MB. For 20 it passes 1, 5 and 15
  ''' and stops at 25, giving 11; for 100 it gives 16.
  ''' </summary>
  Private Function GetSizeId(ByVal MB As Integer) As Integer
    Static Sizes() As Integer = New Integer() {1, 5, 15, 25, 30, 40, 50, 75, _
                                               100, 200, 300, 400, 500, _
                                               750, 1000, 2000, 4000, _
                                               5000, 6000, 7000, 8000, 9000, 10000, _
                                               11000, 12000, 13000, 14000, 15000, 16000, _
                                               17000, 18000, 19000, 20000}
    ' An MB of zero or below, or above 20000, ends without a Return and so yields 0, the Integer
    ' default.
    If MB > 0 Then
      Dim Id As Integer = 8
      For Each Size As Integer In Sizes
        If Size >= MB Then
          Return Id
        Else
          Id += 1
        End If
      Next
    End If
  End Function

End Class
