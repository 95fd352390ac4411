Option Compare Text

Imports Garviza.Common

''' <summary>
''' Adds an account when Accounts is empty, otherwise edits the accounts it names. With several
''' accounts, a field that differs between them is left empty and is written only when changed.
''' </summary>
Public Class AccountForm

    ''' <summary>
    ''' Names of the accounts to edit, set before the form loads. Load and btnOk_Click both read it,
    ''' and Count = 0 switches both of them to adding.
    ''' </summary>
    Public Accounts As New List(Of String)

    ''' <summary>
    ''' Set only by SelectionChangeCommitted, which fires for a user's choice but not for
    ''' SelectedIndex set in code. The values Load assigns therefore never count as changes, and
    ''' with several accounts btnOk_Click writes interval and priority only when these are True.
    ''' </summary>
    Private IntervalChanged As Boolean
    Private PriorityChanged As Boolean

    Private Sub AccountForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Combo indexes are cast straight to and from Priorities, so the order of Strings.Priority
        ' must match that enum.
        comPriority.Items.AddRange(Strings.Priority)
        For Each Name As String In New String() {"None", "Daily", "Weekly", "30 days", "Monthly", "Quarterly", "Half-yearly", "Yearly"}
            comInterval.Items.Add(Translate(Name))
        Next

        ' New account defaults: retry 60, no interval, normal priority.
        If Accounts.Count = 0 Then
            typRetry.Value = 60
            comInterval.SelectedIndex = Intervals.None
            comPriority.SelectedIndex = Priorities.Normal
        Else
            typName.ReadOnly = True
            typName.TabStop = False
            ' The first account fills every field. Each later one empties a field it disagrees on.
            ' For example, if two accounts have users "a" and "b" and the same password, the
            ' username is cleared and the password is kept.
            Dim fst As New First
            For Each Name As String In Accounts
                Dim Account As AccountItem = DB.Account.Item(Name)
                If fst.True Then
                    typName.Value = Account.Name
                    typUsername.Value = Account.Username
                    typPassword.Value = Account.Password
                    comInterval.SelectedIndex = Account.Interval
                    typRetry.Value = Account.Retry
                    comPriority.SelectedIndex = Account.Priority
                    typRemark.Value = Account.Remark
                Else
                    ' Shows the count in place of a name. The field is read-only and is never
                    ' written back.
                    typName.Value = String.Format(Translate("{0} items"), Count(Accounts.Count))
                    If typUsername.Text <> Account.Username Then typUsername.Clear()
                    If typPassword.Text <> Account.Password Then typPassword.Clear()
                    ' Index -1 shows no selection, and btnOk_Click writes nothing for -1, so each
                    ' account keeps its own interval.
                    If comInterval.SelectedIndex <> Account.Interval Then comInterval.SelectedIndex = -1
                    If CInt(typRetry.Value) <> Account.Retry Then typRetry.Clear()
                    If comPriority.SelectedIndex <> Account.Priority Then comPriority.SelectedIndex = -1
                    If typRemark.Text <> Account.Remark Then typRemark.Clear()
                End If
            Next
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Stops before anything is added or changed if any control fails validation.
        If Not ValidateChildren() Then Return

        Dim Items As New List(Of AccountItem)
        If Accounts.Count = 0 Then
            ' Names are looked up ignoring case, so "Mail" clashes with an existing "mail".
            If DB.Account.Item(typName.Text) IsNot Nothing Then
                MessageForm.Open("The account does already exist!", "OK", MessageForm.Images.Warning, Me)
                typName.Focus()
                Return
            End If
            ' Add lists the new account at once, before its fields are filled below.
            Items.Add(DB.Account.Add(typName.Text))
        Else
            For Each Name As String In Accounts
                Items.Add(DB.Account.Item(Name))
            Next
        End If

        ' A single account takes every field; several take only what was changed.
        Dim All As Boolean = Items.Count = 1
        For Each Account As AccountItem In Items
            If All OrElse typUsername.Edited Then Account.Username = CStr(typUsername.Value)
            If All OrElse typPassword.Edited Then Account.Password = CStr(typPassword.Value)
            ' A selection of -1 is skipped even for a single account, so an unset combo never
            ' overwrites the stored value.
            If (All OrElse IntervalChanged) AndAlso comInterval.SelectedIndex > -1 Then Account.Interval = CType(comInterval.SelectedIndex, Intervals)
            ' Clamped to 0..32767 before CShort, so CShort cannot overflow: 40000 gives 32767 and
            ' -5 gives 0.
            If All OrElse typRetry.Edited Then Account.Retry = CShort(Math.Min(Short.MaxValue, Math.Max(0, CInt(typRetry.Value))))
            If (All OrElse PriorityChanged) AndAlso comPriority.SelectedIndex > -1 Then Account.Priority = CType(comPriority.SelectedIndex, Priorities)
            If All OrElse typRemark.Edited Then Account.Remark = CStr(typRemark.Value)
        Next
        ' Closes the modal form and reports OK to the caller.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub comInterval_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comInterval.SelectionChangeCommitted
        IntervalChanged = True
    End Sub

    Private Sub comPriority_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comPriority.SelectionChangeCommitted
        PriorityChanged = True
    End Sub

End Class
