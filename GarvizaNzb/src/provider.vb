''' <summary>
''' Base of every site class: subclasses supply a name, Capabilities flags, Find, Download and List.
''' The flags are powers of two, so 8 Or 16 gives 24.
''' </summary>
Public MustInherit Class Provider

  Public MustOverride ReadOnly Property Name() As String

  Public MustOverride ReadOnly Property Capability() As Capabilities

  Friend MustOverride Function Find(ByVal Text As String, ByVal Page As Integer, ByVal Results As ResultList) As Boolean

  Friend MustOverride Function Download(ByVal Id As String) As String

  Friend MustOverride Function List() As List(Of Newsgroup)

  Public Enum Capabilities As Integer
    None = 0
    SearchNewsgroup = 1
    SearchPoster = 2
    SearchSize = 4
    ListNewsgroup = 8
    ListPoster = 16
  End Enum

End Class
