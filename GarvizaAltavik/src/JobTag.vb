''' <summary>
''' What a queue job works on (Manager.JobItem.Tag). An Article job fetches the parts of Source
''' (Id is its article and queue id, Size its expected size, Path the folder it goes to); Manager
''' sets Part, TempFile and PrevFile before each part, and MainForm.MessageSave sets Name. A List
''' or Post job goes to Server (a host; none: the first server that can), a Group, Xover or Xpat
''' job to the servergroup Servergroup; a Post job sends Lines (headers, empty line, body), an
''' Xpat job looks for Pattern in the header Header.
''' </summary>
Public Class JobTag
    Public Id As Integer
    Public Size As Long
    Public Path As String = String.Empty
    Public Source As Source
    Public Name As String = String.Empty
    Public Part As Integer
    Public TempFile As String
    Public PrevFile As String

    Public Server As String
    Public Servergroup As Integer
    Public Lines As List(Of String)
    Public Header As String
    Public Pattern As String
End Class
