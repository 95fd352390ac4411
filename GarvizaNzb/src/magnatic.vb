' Lists newsgroups from the Magnatic group-list page, taking the text of each anchor as a group
' name, and caches them on the instance. Downloads an NZB from a path on the same host.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class Magnatic
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Magnatic"
    End Get
  End Property

  Public Overrides ReadOnly Property Capability() As Capabilities
    Get
      Return Capabilities.ListNewsgroup
    End Get
  End Property

  Friend Overrides Function List() As List(Of Newsgroup)
    Static l As New List(Of Newsgroup)

    If l.Count = 0 Then
      Dim Link As String = "http://www.magnatic.com/cgi/abnzb_show.pl?what=grouplist"
      Dim Html As String = Common.GetHtml(Link, System.Text.Encoding.UTF8)
      Dim r As New Garviza.Common.XmlParser(Html)
      Do While r.Read()
        Select Case r.Name
          Case "a"
            ' No filter is applied, so every anchor on the page becomes a newsgroup, whatever it
            ' links to.
            l.Add(New Newsgroup(r.Text))
        End Select
      Loop
    End If

    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    ' Id is joined straight onto the host, so it must begin with a slash: an Id of "/x" becomes
    ' the path /x on that host.
    Dim Link As String = "http://www.magnatic.com" & Id
    Return Common.GetHtml(Link, System.Text.Encoding.Default)
  End Function

End Class
