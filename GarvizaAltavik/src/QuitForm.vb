Option Compare Text

''' <summary>
''' Asks when to quit (now, when the download queue is done, or at a time of day) and what the
''' computer does afterwards.
''' </summary>
Public Class QuitForm

    Public Enum Whens
        Now
        QueueComplete
        Time
    End Enum

    Public Enum ShutdownModes
        None
        Logoff
        Hibernate
        Shutdown
        Poweroff
    End Enum

    Public [When] As Whens
    ''' <summary>
    ''' Only its time of day counts.
    ''' </summary>
    Public Time As Date
    Public Mode As ShutdownModes

    Private Sub QuitForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each Name As String In New String() {"Stay on", "Log off", "Hibernate", "Shut down", "Power off"}
            comMode.Items.Add(Translate(Name))
        Next
        comMode.SelectedIndex = Mode
        dtpTime.Value = If(Time = Nothing, Date.Now, Time)
        Select Case [When]
            Case Whens.QueueComplete : radQueueComplete.Checked = True
            Case Whens.Time : radTime.Checked = True
            Case Else : radNow.Checked = True
        End Select
        dtpTime.Enabled = radTime.Checked
    End Sub

    Private Sub radTime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radTime.CheckedChanged
        dtpTime.Enabled = radTime.Checked
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If radQueueComplete.Checked Then
            [When] = Whens.QueueComplete
        ElseIf radTime.Checked Then
            [When] = Whens.Time
        Else
            [When] = Whens.Now
        End If
        ' The time of day given, on today's date.
        Time = Date.Today.Add(dtpTime.Value.TimeOfDay)
        Mode = CType(comMode.SelectedIndex, ShutdownModes)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
