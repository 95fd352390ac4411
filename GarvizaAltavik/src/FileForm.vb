Option Compare Text

Imports System.IO
Imports Garviza.Common

''' <summary>
''' Creates a file or folder in Folder when Items is empty. Otherwise renames the one item (a full
''' path) or sets the attributes of all items; the rows of Fgr that show them follow.
''' </summary>
Public Class FileForm

    ''' <summary>
    ''' Only read when Items is empty, as the folder in which the new file or folder is created.
    ''' </summary>
    Public Folder As String
    ''' <summary>
    ''' Full paths of the items being edited; an empty list puts the form in create mode.
    ''' </summary>
    Public Items As New List(Of String)
    Public Fgr As FastGrid

    ''' <summary>
    ''' The folder box is shown only when creating and the attribute boxes only when editing, so
    ''' each mode offers just the controls that btnOk_Click reads.
    ''' </summary>
    Private Sub FileForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        chkFolder.Visible = Items.Count = 0
        For Each Box As CheckBox In New CheckBox() {chkReadOnly, chkHidden, chkArchive, chkSystem}
            Box.Visible = Items.Count > 0
        Next
        If Items.Count = 0 Then Return

        Dim fst As New First
        For Each Filename As String In Items
            Dim Item As New FileItem(Filename)
            ' When fst.True holds, the item's name and attributes fill the form; for the other
            ' items the name shows a count and is locked, and ShowMixed greys any box that
            ' differs.
            If fst.True Then
                typName.Value = Item.Name
                chkReadOnly.Checked = Item.ReadOnly
                chkHidden.Checked = Item.Hidden
                chkArchive.Checked = Item.Archive
                chkSystem.Checked = Item.System
            Else
                typName.Value = String.Format(Translate("{0} items"), Count(Items.Count))
                typName.ReadOnly = True
                ShowMixed(chkReadOnly, Item.ReadOnly)
                ShowMixed(chkHidden, Item.Hidden)
                ShowMixed(chkArchive, Item.Archive)
                ShowMixed(chkSystem, Item.System)
            End If
        Next
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If Not ValidateChildren() Then Return

        ' Any exception is shown and the form stays open; changes made before it are kept.
        Try
            If Items.Count = 0 Then
                Dim Filename As String = Path.Combine(Folder, CStr(typName.Value))
                ' An existing target is not replaced: the user is warned and the name box gets
                ' focus again.
                If File.Exists(Filename) OrElse Directory.Exists(Filename) Then
                    MessageForm.Open(String.Format(Translate("{0} does already exist."), Filename), "OK", MessageForm.Images.Warning, Me)
                    typName.Focus()
                    Return
                End If
                If chkFolder.Checked Then
                    Directory.CreateDirectory(Filename)
                Else
                    File.Create(Filename).Close()
                End If
            Else
                For i As Integer = 0 To Items.Count - 1
                    Dim Item As New FileItem(Items(i))
                    ' An Indeterminate box leaves that attribute of each item as it is, and an
                    ' attribute is written only when it differs.
                    If chkReadOnly.CheckState <> CheckState.Indeterminate AndAlso Item.ReadOnly <> chkReadOnly.Checked Then Item.ReadOnly = chkReadOnly.Checked
                    If chkHidden.CheckState <> CheckState.Indeterminate AndAlso Item.Hidden <> chkHidden.Checked Then Item.Hidden = chkHidden.Checked
                    If chkArchive.CheckState <> CheckState.Indeterminate AndAlso Item.Archive <> chkArchive.Checked Then Item.Archive = chkArchive.Checked
                    If chkSystem.CheckState <> CheckState.Indeterminate AndAlso Item.System <> chkSystem.Checked Then Item.System = chkSystem.Checked
                Next
                ' Renaming happens only for a single item. Under Option Compare Text, changing
                ' only the case, such as "a.txt" to "A.TXT", compares equal, so nothing is
                ' renamed.
                If Items.Count = 1 AndAlso CStr(typName.Value) <> Path.GetFileName(Items(0)) Then Rename(Items(0), CStr(typName.Value))
            End If
        Catch ex As Exception
            MessageForm.Open(ex.Message, "OK", MessageForm.Images.Warning, Me)
            Return
        End Try
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Rename(ByVal Filename As String, ByVal Name As String)
        Dim NewFilename As String = Path.Combine(Path.GetDirectoryName(Filename), Name)
        ' A folder path is moved with Directory.Move, anything else with File.Move.
        If Directory.Exists(Filename) Then
            Directory.Move(Filename, NewFilename)
        Else
            File.Move(Filename, NewFilename)
        End If
        If Fgr Is Nothing Then Return
        For Each Row As FastGrid.Row In Fgr.Rows
            ' Only the first row whose Tag equals the old path gets the new path and name.
            If TypeOf Row.Tag Is String AndAlso CStr(Row.Tag) = Filename Then
                Row.Tag = NewFilename
                Row.Value("File") = Name
                Exit For
            End If
        Next
    End Sub

    Private Shared Sub ShowMixed(ByVal Box As CheckBox, ByVal Value As Boolean)
        ' Once a box is Indeterminate it never equals Checked or Unchecked, so it stays mixed.
        ' Example: read-only True, False, True gives Checked, then Indeterminate, then
        ' Indeterminate.
        If Box.CheckState <> If(Value, CheckState.Checked, CheckState.Unchecked) Then Box.CheckState = CheckState.Indeterminate
    End Sub

End Class
