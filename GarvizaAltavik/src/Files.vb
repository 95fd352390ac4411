Option Compare Text

Imports System.IO
Imports Garviza.Common

''' <summary>
''' Copies, moves and deletes files and folders for the Manager, the clip and the file processor.
''' With Silent set nothing is asked or shown and the grid is left alone, so the file processor
''' can call it from its worker thread.
''' </summary>
Public Class Files

    Public Enum CopyMoveFlags
        ''' <summary>Ask before an existing target is replaced.</summary>
        Ask
        ''' <summary>Replace every existing target without asking.</summary>
        Overwrite
        ''' <summary>Leave every existing target as it is.</summary>
        Skip
        ''' <summary>The user chose to stop.</summary>
        Cancel
    End Enum

    ''' <summary>
    ''' False when the source could not be copied or moved; a target the user chose to keep is no
    ''' failure. A moved source leaves the grid (the row whose Tag is its path).
    ''' </summary>
    Public Shared Function CopyMove(ByVal Source As String, ByVal Destination As String, ByVal Move As Boolean, Optional ByVal Fgr As FastGrid = Nothing, Optional ByRef Flags As CopyMoveFlags = CopyMoveFlags.Ask, Optional ByVal Progress As ProgressForm = Nothing, Optional ByVal Silent As Boolean = False) As Boolean
        Try
            Dim IsFolder As Boolean = Directory.Exists(Source)
            If Not IsFolder AndAlso Not File.Exists(Source) Then Return False
            ' A folder can't go into itself.
            If IsFolder AndAlso (Path.GetFullPath(Destination) & Path.DirectorySeparatorChar).StartsWith(Path.GetFullPath(Source).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar) Then Return False

            If File.Exists(Destination) OrElse Directory.Exists(Destination) Then
                If String.Compare(Path.GetFullPath(Source), Path.GetFullPath(Destination), StringComparison.Ordinal) = 0 Then Return False
                If Silent Then
                    ' Nobody to ask: the file gets a free name beside the existing one.
                    Destination = Free(Destination)
                Else
                    If Flags = CopyMoveFlags.Ask Then
                        Select Case MessageForm.Open(String.Format(MyForm.Translate("{0} does already exist.|Do you want to replace it?"), Destination), "Yes|Yes to all|No|No to all|Cancel", MessageForm.Images.Question, Progress)
                            Case "Yes"
                            Case "Yes to all" : Flags = CopyMoveFlags.Overwrite
                            Case "No" : Return True
                            Case "No to all" : Flags = CopyMoveFlags.Skip
                            Case Else : Flags = CopyMoveFlags.Cancel
                        End Select
                    End If
                    If Flags = CopyMoveFlags.Skip OrElse Flags = CopyMoveFlags.Cancel Then Return True
                    If Not Delete(Destination, Nothing, True) Then Return False
                End If
            End If

            If IsFolder Then
                If Move Then
                    Try
                        Directory.Move(Source, Destination)
                    Catch ex As IOException
                        ' Another drive: copied, then the source is deleted.
                        CopyFolder(Source, Destination)
                        If Not Delete(Source, Nothing, True) Then Return False
                    End Try
                Else
                    CopyFolder(Source, Destination)
                End If
            ElseIf Move Then
                File.Move(Source, Destination)
            Else
                File.Copy(Source, Destination)
            End If

            If Move AndAlso Not Silent Then RemoveRow(Fgr, Source)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes a file or a folder with all it holds, read-only ones too. False when it is still
    ''' there afterwards. The deleted path leaves the grid.
    ''' </summary>
    Public Shared Function Delete(ByVal Filename As String, Optional ByVal Fgr As FastGrid = Nothing, Optional ByVal Silent As Boolean = False) As Boolean
        Try
            If Directory.Exists(Filename) Then
                ' The walk is Common's: every file and folder below, so read-only marks can be cleared.
                For Each Item As FileItem In New FileList(Filename, True)
                    If Item.ReadOnly Then Item.ReadOnly = False
                Next
                Directory.Delete(Filename, True)
            ElseIf File.Exists(Filename) Then
                Dim Item As New FileItem(Filename)
                If Item.ReadOnly Then Item.ReadOnly = False
                File.Delete(Filename)
            Else
                Return False
            End If
        Catch
            Return False
        End Try

        If Not Silent Then RemoveRow(Fgr, Filename)
        Return True
    End Function

    ''' <summary>
    ''' Tells how many files failed; nothing is shown when none did.
    ''' </summary>
    Public Shared Sub ShowError(ByVal Count As Integer)
        If Count > 0 Then
            MessageForm.Open(String.Format(MyForm.Translate("{0} file(s) could not be processed."), Count), "OK", MessageForm.Images.Warning, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Warns when the drive of Folder has less room than Bytes.
    ''' </summary>
    Public Shared Sub WarnDiscFull(ByVal Bytes As Long, ByVal Folder As String)
        Dim Available As Long = FreeSpace(Folder)
        If Available >= 0 AndAlso Available < Bytes Then
            MessageForm.Open(String.Format(MyForm.Translate("There is not enough free disc space in {0}.|{1} needed, {2} free."), Folder, Strings.Size(Bytes), Strings.Size(Available)), "OK", MessageForm.Images.Warning, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' True when both files hold the same bytes.
    ''' </summary>
    Public Shared Function Compare(ByVal Filename1 As String, ByVal Filename2 As String) As Boolean
        Try
            Using s1 As New FileStream(Filename1, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), s2 As New FileStream(Filename2, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                If s1.Length <> s2.Length Then Return False
                Dim b1(65535), b2(65535) As Byte
                Do
                    Dim n1 As Integer = s1.Read(b1, 0, b1.Length)
                    Dim n2 As Integer = s2.Read(b2, 0, n1)
                    If n1 <> n2 Then Return False
                    If n1 = 0 Then Return True
                    For i As Integer = 0 To n1 - 1
                        If b1(i) <> b2(i) Then Return False
                    Next
                Loop
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True for the folder itself and every path below it, not for a sibling whose name begins
    ''' with the folder's. Compared as the strings are, whatever the file's Option Compare.
    ''' </summary>
    Public Shared Function Below(ByVal Name As String, ByVal Folder As String) As Boolean
        Return String.Equals(Name, Folder) OrElse Name.StartsWith(Folder.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' The name itself when no file or folder has it, otherwise the first free "name (2).ext",
    ''' "name (3).ext" and so on.
    ''' </summary>
    Public Shared Function Free(ByVal Filename As String) As String
        If Not File.Exists(Filename) AndAlso Not Directory.Exists(Filename) Then Return Filename
        Dim Folder As String = Path.GetDirectoryName(Filename)
        Dim Name As String = Path.GetFileNameWithoutExtension(Filename)
        Dim Extension As String = Path.GetExtension(Filename)
        Dim n As Integer = 2
        Do
            Dim Candidate As String = Path.Combine(Folder, Name & " (" & n & ")" & Extension)
            If Not File.Exists(Candidate) AndAlso Not Directory.Exists(Candidate) Then Return Candidate
            n += 1
        Loop
    End Function

    ''' <summary>
    ''' Free bytes on the drive that holds Folder (the mounted drive with the longest matching
    ''' root), or -1 when it is not known.
    ''' </summary>
    Friend Shared Function FreeSpace(ByVal Folder As String) As Long
        Try
            Dim Full As String = Path.GetFullPath(Folder)
            Dim Best As DriveInfo = Nothing
            For Each Drive As DriveInfo In DriveInfo.GetDrives()
                Dim Root As String = Drive.RootDirectory.FullName
                If Full.StartsWith(Root) AndAlso (Best Is Nothing OrElse Root.Length > Best.RootDirectory.FullName.Length) Then
                    If Drive.IsReady Then Best = Drive
                End If
            Next
            If Best IsNot Nothing Then Return Best.AvailableFreeSpace
        Catch
        End Try
        Return -1
    End Function

    Private Shared Sub CopyFolder(ByVal Source As String, ByVal Destination As String)
        Directory.CreateDirectory(Destination)
        For Each Item As String In Directory.GetFiles(Source)
            File.Copy(Item, Path.Combine(Destination, Path.GetFileName(Item)))
        Next
        For Each Folder As String In Directory.GetDirectories(Source)
            CopyFolder(Folder, Path.Combine(Destination, Path.GetFileName(Folder)))
        Next
    End Sub

    Private Shared Sub RemoveRow(ByVal Fgr As FastGrid, ByVal Filename As String)
        If Fgr Is Nothing Then Return
        For Each Row As FastGrid.Row In Fgr.Rows
            If TypeOf Row.Tag Is String AndAlso CStr(Row.Tag) = Filename Then
                Row.Remove()
                Exit Sub
            End If
        Next
    End Sub

End Class
