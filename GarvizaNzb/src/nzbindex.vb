' Lists newsgroups from the NzbIndex search page, where each group is a checkbox input, expands
' "a.b." to "alt.binaries." and records each group's checkbox value in Hashes. Download treats its
' id as the full URL.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class NzbIndex
  Inherits Provider

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "NzbIndex"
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

  ''' <summary>
  ''' Each listed group's hash (its checkbox value), by name, for Find.
  ''' </summary>
  Private Hashes As New Dictionary(Of String, String)

  Friend Overrides Function List() As List(Of Newsgroup)
    Static l As New List(Of Newsgroup)

    'UsergroupList
    '  <input name="g[]" id="group_cf2e5b9e6117d96f5c2b80ee42041df0" 
    '         type="checkbox" class="checkbox" value="cf2e5b9e6117d96f5c2b80ee42041df0" />
    '  <label class="checkbox" for="group_cf2e5b9e6117d96f5c2b80ee42041df0">multimedia.ps3</label>

    If l.Count = 0 Then
      Dim Link As String = "http://www.nzbindex.nl/search"
      Dim Html As String = Common.GetHtml(Link, System.Text.Encoding.UTF8)
      Dim r As New Garviza.Common.XmlParser(Html)
      Do While r.Read()
        Select Case r.Name
          Case "input"
            Dim id As String = r.Attributes("id")
            ' The Nothing check comes first, so inputs without an id are skipped before StartsWith
            ' runs. StartsWith is not affected by Option Compare Text.
            If id IsNot Nothing AndAlso id.StartsWith("group") Then
              ' Replace acts anywhere in the name, not only at its start.
              Dim Name As String = r.Text.Trim().Replace("a.b.", "alt.binaries.")
              Dim g As New Newsgroup(Name)
              ' Assigning through the indexer overwrites, so a repeated name keeps its last hash
              ' while l holds both entries.
              Hashes(Name) = r.Attributes("value")
              l.Add(g)
            End If
        End Select
      Loop
    End If

    Return l
  End Function

  Friend Overrides Function Download(ByVal Id As String) As String
    ' Id must already be a complete URL; nothing is added in front of it.
    Return Common.GetHtml(Id, System.Text.Encoding.UTF8)
  End Function

End Class
