' Keeps a shared list of file and folder paths taken from the main grid's selected rows, with a
' shared mode saying whether they were copied or cut. Copy and Cut set the mode and then call
' ClipSet, which restores the colours of rows marked by the previous clip and stores and
' highlights the selected paths that still exist. Paste copies or moves each stored path into the
' manager path with a progress form, counts failures and stops on cancel. Involved lets other code
' test whether a path lies in or below a clipped path.
Imports System.Collections.Generic
Imports Garviza.Common

Public Class Clip

#Region "Members"

    Private Enum Modes
        Copy
        Move
    End Enum

    ''' <summary>
    ''' Paste reads this to choose between moving and copying; it keeps whatever Copy or Cut last
    ''' set.
    ''' </summary>
    Private Shared Mode As Modes
    Private Shared Items As New List(Of String)

#End Region

#Region "Methods"

    Public Shared Sub Copy()
        Mode = Modes.Copy
        ClipSet()
    End Sub

    Public Shared Sub Cut()
        Mode = Modes.Move
        ClipSet()
    End Sub

    Public Shared Sub Paste()
        Dim Source, Filename, Dest As String
        Dim ErrorCount As Integer
        Dim fp As New ProgressForm("Paste", Items.Count, Setting.Main.Other.ManagerPath(0))
        ' Flags starts at Ask and is passed to every CopyMove call; once it reads Cancel after a
        ' call, the remaining paths are skipped.
        Dim Flags As Files.CopyMoveFlags = Files.CopyMoveFlags.Ask
        For Each Source In Items
            ' prüfen ob Abbruch gedrückt
            Filename = IO.Path.GetFileName(Source)
            Dest = Setting.Main.Other.ManagerPath & "\" & Filename
            ' When fp.Next returns False the loop ends before the current path is touched, so
            ' earlier items stay done.
            If Not fp.Next(Filename) Then
                Exit For
            End If
            ' kopieren/verschieben, Cancel anbieten
            If Not Files.CopyMove(Source, Dest, Mode = Modes.Move, _
                MainForm.Fgr, Flags, fp, False) Then
                ErrorCount += 1
            End If
            If Flags = Files.CopyMoveFlags.Cancel Then Exit For
        Next
        fp.CloseAndDispose()
        ' A copied selection can be pasted again; moved paths are gone, so the clip is emptied.
        If Mode = Modes.Move Then Items.Clear()
        Files.ShowError(ErrorCount)
    End Sub

    ''' <summary>
    ''' A folder in the clip also covers every path below it, but not a sibling whose name begins
    ''' with the folder's.
    ''' </summary>
    Public Shared Function Involved(ByVal Filename As String) As Boolean
        For Each s As String In Items
            If Files.Below(Filename, s) Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region "Private Methods"

    Private Shared Sub ClipSet()
        ' This must run before Items.Clear because Involved reads the old list: rows of the
        ' previous clip get their normal colour back, except rows the FileProcessor still has
        ' queued.
        For Each r As FastGrid.Row In MainForm.Fgr.Rows
            If Involved(r.Tag) Then
                If Not MainForm.FileProcessor.Involved(r.Tag) Then
                    r.ForeColor = Setting.Options.Appearance.Colors.NormalItems
                End If
            End If
        Next
        Items.Clear()
        Dim FirstMissing As New First
        For Each r As FastGrid.Row In MainForm.Fgr.SelectedRows.Items
            ' Only paths still present on disk enter the clip; a missing one keeps its row colour
            ' unchanged.
            If IO.File.Exists(r.Tag) OrElse IO.Directory.Exists(r.Tag) Then
                Items.Add(r.Tag)
                r.ForeColor = Setting.Options.Appearance.Colors.ProcessItems
            Else
                If FirstMissing.True Then
                    MessageForm.Open("One or more files are not available.", _
                        "OK", MessageForm.Images.Warning, MainForm)
                End If
            End If
        Next
    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property

#End Region

End Class
