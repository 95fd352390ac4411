' Shows download statistics for the manager's jobs in three charts and a set of labels. Load
' configures the charts once and calls Calculate. It starts a 2-second timer only while the worker
' threads are running, and each tick recomputes everything. Calculate clears all values and sums
' received and pending bytes. It finds the earliest start and latest end across jobs and spreads
' each job's bytes over ten equal time slots to draw the timeline. From that it derives the
' average speed, the peak slot speed and a remaining-time estimate. The timer stops itself once
' the threads go idle, and closing the form stops it too.
Option Compare Text

Imports Garviza.Common

Partial Public Class StatisticForm

    ''' <summary>
    ''' Declared WithEvents so that Timer_Tick can handle its Tick event; it only runs while it has
    ''' been started in Load.
    ''' </summary>
    Private WithEvents Timer As New System.Windows.Forms.Timer

    ' Translations
    Private strDone As String = Translate("Done")
    Private strPending As String = Translate("Pending")
    Private strSpeed As String = Translate("Speed")
    Private strTimeRemain As String = Translate("Time remain: {0}")
    Private strExpectedEnd As String = Translate("Expected end: {0}")

    Private Sub StatisticForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        '
        ' Setup
        '
        chaTimeline.Shadowed = True
        ' The row name strSpeed must match the series name that Calculate passes to Values.Add, or
        ' the timeline values get no row.
        chaTimeline.Rows.Add(strSpeed, ChartRow.Types.Solid).LineWidth = 5
        chaTimeline.YAxis.Text = "KB/s"

        ' These column names double as the keys and row names in Calculate's Values.Add calls.
        chaProgress.Columns.Add(strDone)
        chaProgress.Columns.Add(strPending)

        chaProgress.Rows.Add(strDone, ChartRow.Types.Bars).ValueColor = Setting.Options.Appearance.Colors.ProgressBarDone
        chaProgress.Rows.Add(strPending, ChartRow.Types.Bars).ValueColor = Setting.Options.Appearance.Colors.ProgressBarPending
        chaProgress.ValueFormat = "#,#0"
        chaProgress.Stapled = True
        chaProgress.FillStyle = Chart.FillStyles.DarkGradient

        chaSpeed.Columns.Add("Ø")
        chaSpeed.Columns.Add("Max")
        chaSpeed.Rows.Add("Ø", ChartRow.Types.Bars).ValueColor = Setting.Options.Appearance.Colors.ProgressBarDone
        chaSpeed.Rows.Add("Max", ChartRow.Types.Bars).ValueColor = Setting.Options.Appearance.Colors.ProgressBarPending
        chaSpeed.YAxis.Text = "KB/s"
        chaSpeed.Stapled = True
        chaSpeed.FillStyle = Chart.FillStyles.DarkGradient


        '
        ' Statistic
        '
        Calculate()

        ' Start timer
        If MainForm.Manager.Threads.State = Manager.ThreadsHandler.States.Running Then
            Timer.Interval = 2000
            Timer.Start()
        End If
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Calculate()
    End Sub

    ''' <summary>
    ''' Handles both the button and FormClosed, so the timer stops however the form is closed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click, Me.FormClosed
        Timer.Stop()
    End Sub

    Private Sub Calculate()

        ' The timeline columns are cleared as well because their HH:mm labels depend on the
        ' current time window; the other charts keep fixed columns.
        chaTimeline.Values.Clear()
        chaTimeline.Columns.Clear()
        chaProgress.Values.Clear()
        chaSpeed.Values.Clear()
        ' The "-" placeholders stay when no speed can be computed or the threads are idle.
        labTimeRemain.Text = String.Format(strTimeRemain, "-")
        labExpectedEnd.Text = String.Format(strExpectedEnd, "-")

        Dim lngDone As Long
        Dim lngPending As Long
        Dim lngSeconds As Long

        Dim dtmMin As Date
        Dim dtmMax As Date

        ' *** Summary ***
        For Each objJob As Manager.JobItem In MainForm.Manager.Jobs
            ' Received bytes count for every job, cancelled ones included.
            lngDone += objJob.Received
            If objJob.State <> Manager.JobItem.States.Cancelled Then
                ' Only unfinished, non-cancelled jobs add pending bytes; Max keeps the value from
                ' going negative when more was received than the tag's size.
                If objJob.Ended = Nothing Then lngPending += Max(0, objJob.Tag.Size - objJob.Received)
                If objJob.Started <> Nothing Then
                    ' An unset Date equals Nothing, so the first started job always sets dtmMin.
                    If dtmMin = Nothing Or objJob.Started < dtmMin Then dtmMin = objJob.Started
                    If objJob.Ended = Nothing Then
                        ' Any job still running pushes the window end to the current time.
                        dtmMax = Now
                    ElseIf objJob.Ended > dtmMax Then
                        dtmMax = objJob.Ended
                    End If
                End If
            End If
        Next

        ' *** Progress ***
        Dim lngTotal As Long = Max(lngDone, lngPending)
        Dim fs As New FlexibleSize(lngTotal)
        chaProgress.YAxis.Text = fs.Unit
        chaProgress.Values.Add(strDone, strDone, CSng(lngDone / fs.Divisor))
        chaProgress.Values.Add(strPending, strPending, CSng(lngPending / fs.Divisor))

        ' *** Job infos ***
        Dim intJobsPending As Integer = MainForm.Manager.Jobs.Pending
        Dim intJobsDone As Integer = MainForm.Manager.Jobs.Count - intJobsPending
        Dim strTmp As String
        strTmp = Translate("Jobs done: {0}")
        labJobsDone.Text = String.Format(strTmp, Count(intJobsDone))
        strTmp = Translate("Jobs remain: {0}")
        labJobsRemain.Text = String.Format(strTmp, Count(intJobsPending))
        strTmp = Translate("KB done: {0}")
        labBytesDone.Text = String.Format(strTmp, Strings.Size(lngDone))
        strTmp = Translate("KB remain: {0}")
        labBytesRemain.Text = String.Format(strTmp, Strings.Size(lngPending))

        ' *** Speed and timeline ***
        Dim dblSpeed As Double
        Dim dblTotalSpeed As Double
        Dim dblMaxTotalSpeed As Double
        Dim lngTicksPerSlot As Long
        Dim objWindowsStarted As Date
        Dim objWindowsEnded As Date
        Dim lngTicksInSlot As Long
        Dim lngTotalTicksInSlot As Long
        Dim i As Integer
        Dim objJobStarted As Date
        Dim objJobEnded As Date
        Dim strTimeSlot As String

        ' The window is split into ten equal slots with integer division; for example, a
        ' 100-second span gives 10-second slots.
        lngTicksPerSlot = (dtmMax.Ticks - dtmMin.Ticks) \ 10
        lngSeconds = (dtmMax.Ticks - dtmMin.Ticks) \ TimeSpan.TicksPerSecond
        ' This guard prevents division by zero in the per-slot speed and the average speed below.
        If lngDone > 0 AndAlso lngSeconds > 0 Then
            Dim dblSpeedArray(10 - 1) As Double

            ' Calculate speed by jobs
            For Each objJob As Manager.JobItem In MainForm.Manager.Jobs
                If objJob.Started <> Nothing Then
                    objJobStarted = objJob.Started
                    If objJob.Ended = Nothing Then
                        ' An unfinished job is treated as lasting until the window end.
                        objJobEnded = dtmMax
                    Else
                        objJobEnded = objJob.Ended
                    End If

                    ' Calculate speed by time slots
                    objWindowsStarted = dtmMin
                    For i = 0 To 10 - 1

                        objWindowsEnded = objWindowsStarted.AddTicks(lngTicksPerSlot)
                        ' These branches compute how many ticks of the job overlap the current
                        ' slot: none, a start inside the slot, or a start before it.
                        If objJobEnded < objWindowsStarted Or objJobStarted >= objWindowsEnded Then
                            lngTicksInSlot = 0
                        ElseIf objJobStarted >= objWindowsStarted Then
                            If objJobEnded < objWindowsEnded Then
                                lngTicksInSlot = objJobEnded.Ticks - objJobStarted.Ticks
                            Else
                                lngTicksInSlot = objWindowsEnded.Ticks - objJobStarted.Ticks
                            End If
                        ElseIf objJobStarted < objWindowsStarted Then
                            If objJobEnded < objWindowsEnded Then
                                lngTicksInSlot = objJobEnded.Ticks - objWindowsStarted.Ticks
                            Else
                                lngTicksInSlot = lngTicksPerSlot
                            End If
                        End If

                        ' A job's bytes are spread in proportion to its time in the slot, which
                        ' assumes a constant rate. For example, 1000 bytes over 20 s with 5 s in
                        ' the slot adds 250 bytes.
                        lngTotalTicksInSlot = objJobEnded.Ticks - objJobStarted.Ticks
                        If lngTotalTicksInSlot > 0L Then
                            dblSpeedArray(i) += (objJob.Received / lngTotalTicksInSlot) * lngTicksInSlot
                        End If
                        objWindowsStarted = objWindowsEnded
                    Next
                End If
            Next

            ' Draw timeline
            objWindowsStarted = dtmMin
            For Each dblTmp As Double In dblSpeedArray

                dblTotalSpeed = dblTmp
                ' The slot's bytes are divided by the slot length in seconds and passed through KB
                ' for the chart's KB/s axis.
                dblTotalSpeed = KB(dblTotalSpeed / (lngTicksPerSlot / TimeSpan.TicksPerSecond))
                If dblTotalSpeed > dblMaxTotalSpeed Then dblMaxTotalSpeed = dblTotalSpeed
                strTimeSlot = objWindowsStarted.ToString("HH:mm")
                ' A column is added only if it is absent, because short slots can share the same
                ' HH:mm label.
                If chaTimeline.Columns(strTimeSlot) Is Nothing Then chaTimeline.Columns.Add(strTimeSlot)
                chaTimeline.Values.Add(strTimeSlot, strSpeed, CSng(dblTotalSpeed))

                objWindowsStarted = objWindowsStarted.AddTicks(lngTicksPerSlot)
            Next

            ' Draw speed
            dblSpeed = lngDone \ lngSeconds
            chaSpeed.Values.Add("Ø", "Ø", CSng(KB(dblSpeed)))
            chaSpeed.Values.Add("Max", "Max", CSng(dblMaxTotalSpeed))

            ' Stop timer
            If MainForm.Manager.Threads.State = Manager.ThreadsHandler.States.Idle Then
                Timer.Stop()
            Else
                ' Draw time remain
                Dim intSpeed As Integer = CInt(dblTotalSpeed * 1024)
                Dim intSeconds As Integer
                If intSpeed > 0 Then
                    ' When the speed is zero, intSeconds stays 0, so the expected end equals now.
                    intSeconds = CInt(lngPending \ intSpeed)
                End If
                Dim dtmEnd As Date = Now.AddSeconds(intSeconds)
                ' The remaining seconds are passed to Duration as a Date built from the default
                ' date.
                labTimeRemain.Text = String.Format(strTimeRemain, Duration(New Date().AddSeconds(intSeconds)))
                labExpectedEnd.Text = String.Format(strExpectedEnd, Strings.DateTime(dtmEnd))
            End If

        End If

        ' Refresh
        chaTimeline.Refresh()
        chaSpeed.Refresh()
        chaProgress.Refresh()

    End Sub

End Class
