Option Compare Text

Imports Garviza.Common

''' <summary>
''' Adds a server when Servers is empty, otherwise edits the servers it names. With several
''' servers, a field that differs between them is left empty and is written only when changed.
''' </summary>
Public Class ServerForm

    Public Servers As New List(Of String)

    ''' <summary>
    ''' True while Load fills the controls, so the ItemCheck events raised by SetItemChecked and
    ''' SetItemCheckState are not counted as user changes.
    ''' </summary>
    Private Loading As Boolean
    ''' <summary>
    ''' Set only by SelectionChangeCommitted, which the programmatic SelectedIndex changes in Load
    ''' do not raise, so Loading is not needed here.
    ''' </summary>
    Private PriorityChanged As Boolean
    Private AccountsChanged As Boolean

    ''' <summary>
    ''' Fills the controls from the servers in Servers. The first server sets every field, and each
    ''' later server clears any field that differs from it. Example: with ports 119 and 563, the
    ''' port is set to 119 and then cleared when the second server is compared.
    ''' </summary>
    Private Sub ServerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Loading = True
        comPriority.Items.AddRange(Strings.Priority)
        For Each Account As AccountItem In DB.Account
            clbAccounts.Items.Add(Account.Name)
        Next

        If Servers.Count = 0 Then
            typPort.Value = 119
            typConnections.Value = 2
            typRetry.Value = 60
            comPriority.SelectedIndex = Priorities.Normal
        Else
            typHost.ReadOnly = True
            typHost.TabStop = False
            Dim fst As New First
            For Each Host As String In Servers
                Dim Server As ServerItem = DB.Server.Item(Host)
                If fst.True Then
                    typHost.Value = Server.Host
                    typPort.Value = Server.Port
                    typConnections.Value = Server.Connections
                    typRetry.Value = Server.Retry
                    comPriority.SelectedIndex = Server.Priority
                    typRemark.Value = Server.Remark
                    For i As Integer = 0 To clbAccounts.Items.Count - 1
                        If Server.Accounts IsNot Nothing AndAlso Array.IndexOf(Server.Accounts, clbAccounts.Items(i)) > -1 Then clbAccounts.SetItemChecked(i, True)
                    Next
                Else
                    ' With several servers the host field shows a count instead of a name; it is
                    ' read-only and is never written back.
                    typHost.Value = String.Format(Translate("{0} items"), Count(Servers.Count))
                    If CInt(typPort.Value) <> Server.Port Then typPort.Clear()
                    If CInt(typConnections.Value) <> Server.Connections Then typConnections.Clear()
                    If CInt(typRetry.Value) <> Server.Retry Then typRetry.Clear()
                    ' A selection of -1 marks a differing priority; btnOk_Click only writes the
                    ' priority when an entry is selected.
                    If comPriority.SelectedIndex <> Server.Priority Then comPriority.SelectedIndex = -1
                    If typRemark.Text <> Server.Remark Then typRemark.Clear()
                    ' An account used by some of the servers only is shown as undecided.
                    For i As Integer = 0 To clbAccounts.Items.Count - 1
                        Dim Has As Boolean = Server.Accounts IsNot Nothing AndAlso Array.IndexOf(Server.Accounts, clbAccounts.Items(i)) > -1
                        ' Once an account is Indeterminate it no longer counts as Checked, so
                        ' later servers leave it Indeterminate. Example: if server A has account x
                        ' and server B does not, x is checked for A and then turned Indeterminate
                        ' for B.
                        If Has <> (clbAccounts.GetItemCheckState(i) = CheckState.Checked) Then clbAccounts.SetItemCheckState(i, CheckState.Indeterminate)
                    Next
                End If
            Next
        End If
        ' From here on, any check change made by the user sets AccountsChanged.
        Loading = False
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' When validation fails the form stays open and nothing is written.
        If Not ValidateChildren() Then Return

        Dim Items As New List(Of ServerItem)
        If Servers.Count = 0 Then
            ' The lookup ignores case, because ServerList's dictionary does, so "News.Host" counts
            ' as an existing "news.host".
            If DB.Server.Item(typHost.Text) IsNot Nothing Then
                MessageForm.Open("The server does already exist!", "OK", MessageForm.Images.Warning, Me)
                typHost.Focus()
                Return
            End If
            Items.Add(DB.Server.Add(typHost.Text))
        Else
            For Each Host As String In Servers
                Items.Add(DB.Server.Item(Host))
            Next
        End If

        ' A single server takes every field; several take only what was changed.
        Dim All As Boolean = Items.Count = 1
        For Each Server As ServerItem In Items
            If All OrElse typPort.Edited Then Server.Port = CInt(typPort.Value)
            ' Clamps the value before CByte, so it cannot overflow. Example: 300 becomes 255, and
            ' 0 becomes 1.
            If All OrElse typConnections.Edited Then Server.Connections = CByte(Math.Min(255, Math.Max(1, CInt(typConnections.Value))))
            ' Clamps the value to 0..32767 before CShort.
            If All OrElse typRetry.Edited Then Server.Retry = CShort(Math.Min(Short.MaxValue, Math.Max(0, CInt(typRetry.Value))))
            If (All OrElse PriorityChanged) AndAlso comPriority.SelectedIndex > -1 Then Server.Priority = CType(comPriority.SelectedIndex, Priorities)
            If All OrElse typRemark.Edited Then Server.Remark = CStr(typRemark.Value)
            ' Starts from each server's own accounts. Checked adds an account, Unchecked removes
            ' it, and Indeterminate keeps each server's current state. Example: x is
            ' Indeterminate, so A keeps x and B stays without it.
            If All OrElse AccountsChanged Then
                Dim Accounts As New List(Of String)
                If Server.Accounts IsNot Nothing Then Accounts.AddRange(Server.Accounts)
                For i As Integer = 0 To clbAccounts.Items.Count - 1
                    Dim Name As String = CStr(clbAccounts.Items(i))
                    Select Case clbAccounts.GetItemCheckState(i)
                        Case CheckState.Checked
                            If Not Accounts.Contains(Name) Then Accounts.Add(Name)
                        Case CheckState.Unchecked
                            Accounts.Remove(Name)
                    End Select
                Next
                ' Names the server holds that are not listed in the box are never removed, so they
                ' survive the edit.
                Server.Accounts = Accounts.ToArray
            End If
        Next
        ' Setting DialogResult closes the modal form and returns OK to the caller.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub comPriority_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comPriority.SelectionChangeCommitted
        PriorityChanged = True
    End Sub

    Private Sub clbAccounts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbAccounts.ItemCheck
        ' ItemCheck fires before the new state is applied; only the fact that a change happened is
        ' recorded.
        If Not Loading Then AccountsChanged = True
    End Sub

End Class
