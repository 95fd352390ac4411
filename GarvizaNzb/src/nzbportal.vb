' Offers only poster listing. List returns an empty per-instance list that is never filled, and
' Download puts the id into the NZB Portal query string.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class NzbPortal
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "NzbPortal"
    End Get
  End Property

  Public Overrides ReadOnly Property Capability() As Capabilities
    Get
      Return Capabilities.ListPoster
    End Get
  End Property

  Friend Overrides Function List() As List(Of Newsgroup)
    Static l As New List(Of Newsgroup)
    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    Dim Link As String = "http://nzb-portal.nl/x.php?id=" & Id
    Return Common.GetHtml(Link, System.Text.Encoding.UTF8)
  End Function

End Class
