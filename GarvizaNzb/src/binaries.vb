' Lists newsgroups from the Binaries site by reading numbered listing pages until one holds no
' group link, and caches them on the instance. Downloads an NZB by appending its id to the API
' URL.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class Binaries
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Binaries"
    End Get
  End Property

  Public Overrides ReadOnly Property Capability() As Capabilities
    Get
      Return Capabilities.ListNewsgroup Or Capabilities.ListPoster
    End Get
  End Property

  Friend Overrides Function List() As List(Of Newsgroup)
    ' Static keeps the list on this instance across calls. It is filled only while empty, so a run
    ' that found nothing is tried again on the next call.
    Static l As New List(Of Newsgroup)

    If l.Count = 0 Then
      Dim PageNr As Integer
      Dim MorePages As Boolean

      Do
        PageNr += 1

        MorePages = False

        Dim Link As String = "http://www.binaries.nl/list?s=b&p=" + PageNr.ToString()
        Dim Html As String = Common.GetHtml(Link, System.Text.Encoding.UTF8)
        Dim r As New Garviza.Common.XmlParser(Html)
        Do While r.Read()
          Select Case r.Name
            Case "a"
              If r.Attributes("href").StartsWith("/group/") Then
                l.Add(New Newsgroup(r.Text))

                ' Any group link on a page asks for the next page: if pages 1 and 2 have group
                ' links and page 3 has none, List makes three requests and stops.
                MorePages = True
              End If
          End Select
        Loop
      Loop While MorePages
    End If

    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    Dim Link As String = "http://v2api.binaries.nl/nzb/" & Id
    Return Common.GetHtml(Link, System.Text.Encoding.UTF8)
  End Function

End Class
