Option Compare Text

Imports Garviza.Common

''' <summary>
''' Sets the servergroups of the newsgroups in Newsgroups: which servers they are read from, with
''' what priority, and the folder their articles go to. A server whose servergroups differ is
''' shown undecided and stays as it is unless it is changed.
''' </summary>
Public Class NewsgroupForm

    ''' <summary>
    ''' Names of the newsgroups to edit, set by the caller before the form loads. A single name is
    ''' shown as it is; several are shown as a count.
    ''' </summary>
    Public Newsgroups As New List(Of String)

    ''' <summary>
    ''' The servergroups of those newsgroups, taken from DB.Servergroup. btnOk changes these same
    ''' objects in place.
    ''' </summary>
    Private Groups As New List(Of ServergroupItem)
    Private PriorityChanged As Boolean

    Private Sub NewsgroupForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        comPriority.Items.AddRange(Strings.Priority)
        If Newsgroups.Count = 1 Then
            typNewsgroup.Value = Newsgroups(0)
        Else
            typNewsgroup.Value = String.Format(Translate("{0} items"), Count(Newsgroups.Count))
        End If

        For Each Group As ServergroupItem In DB.Servergroup
            If Newsgroups.Contains(Group.Newsgroup) Then Groups.Add(Group)
        Next

        Dim fst As New First
        ' Stays -1 until an enabled servergroup is seen; see -2 below.
        Dim Priority As Integer = -1
        For Each Group As ServergroupItem In Groups
            Dim Enabled As Boolean = Group.Priority > Priorities.Disabled
            ' Each server appears once in the list. Its check follows the first servergroup, and
            ' turns Indeterminate as soon as another servergroup on that server differs in being
            ' enabled.
            Dim i As Integer = clbServers.Items.IndexOf(Group.Server)
            If i = -1 Then
                i = clbServers.Items.Add(Group.Server)
                clbServers.SetItemChecked(i, Enabled)
            ElseIf Enabled <> clbServers.GetItemChecked(i) Then
                clbServers.SetItemCheckState(i, CheckState.Indeterminate)
            End If

            If Enabled Then
                ' -2 marks enabled servergroups with different priorities.
                If Priority = -1 Then
                    Priority = Group.Priority
                ElseIf Priority <> Group.Priority Then
                    Priority = -2
                End If
            End If

            ' The folder box keeps a path only while every group shares it; the first group that
            ' differs empties it.
            If fst.True Then
                typPath.Value = Group.Path
            ElseIf typPath.Text <> Group.Path Then
                typPath.Clear()
            End If
        Next
        ' The index equals the Priorities value. A shared priority is shown, Normal when nothing
        ' is enabled, and a blank box when priorities differ: enabled priorities 3 and 3 give 3,
        ' while 3 and 4 give -2 and a blank box.
        comPriority.SelectedIndex = If(Priority >= 0, Priority, If(Priority = -1, CInt(Priorities.Normal), -1))
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If Not ValidateChildren() Then Return

        ' A blank box stands for Normal, but only a re-enabled group takes that default; otherwise
        ' a blank box changes no priority.
        Dim Priority As Priorities = If(comPriority.SelectedIndex > -1, CType(comPriority.SelectedIndex, Priorities), Priorities.Normal)
        For Each Group As ServergroupItem In Groups
            ' Unchecked disables the group. Checked gives a disabled group the chosen priority,
            ' and changes an enabled one only if the user picked a priority. Indeterminate leaves
            ' disabled groups disabled and changes enabled ones under that same condition.
            Select Case clbServers.GetItemCheckState(clbServers.Items.IndexOf(Group.Server))
                Case CheckState.Unchecked
                    If Group.Priority <> Priorities.Disabled Then Group.Priority = Priorities.Disabled
                Case CheckState.Checked
                    If Group.Priority = Priorities.Disabled OrElse (PriorityChanged AndAlso comPriority.SelectedIndex > -1) Then Group.Priority = Priority
                Case Else
                    If Group.Priority > Priorities.Disabled AndAlso PriorityChanged AndAlso comPriority.SelectedIndex > -1 Then Group.Priority = Priority
            End Select
            ' The folder goes to every group, and only when the box reports an edit, so differing
            ' paths survive an untouched blank box.
            If typPath.Edited Then Group.Path = CStr(typPath.Value)
        Next
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Raised only for the user's own choices, not for the SelectedIndex set in Load, so
    ''' PriorityChanged marks a real pick.
    ''' </summary>
    Private Sub comPriority_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comPriority.SelectionChangeCommitted
        PriorityChanged = True
    End Sub

End Class
