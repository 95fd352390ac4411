' Declares no capabilities. List always returns an empty per-instance list, and Download appends
' the id to the Yabsearch NZB path.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class Yabse
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Yabse"
    End Get
  End Property

  Public Overrides ReadOnly Property Capability() As Capabilities
    Get
      ' None is 0, so no capability flag test succeeds.
      Return Capabilities.None
    End Get
  End Property

  Friend Overrides Function List() As List(Of Newsgroup)
    Static l As New List(Of Newsgroup)
    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    Dim Link As String = "http://www.yabsearch.nl/nzb/" & Id
    Return Common.GetHtml(Link, System.Text.Encoding.UTF8)
  End Function

End Class
