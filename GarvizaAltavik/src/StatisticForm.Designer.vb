<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class StatisticForm
    Inherits MyForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.tlpSummary = New System.Windows.Forms.TableLayoutPanel()
        Me.labJobsDone = New System.Windows.Forms.Label()
        Me.labExpectedEnd = New System.Windows.Forms.Label()
        Me.labTimeRemain = New System.Windows.Forms.Label()
        Me.labBytesRemain = New System.Windows.Forms.Label()
        Me.labBytesDone = New System.Windows.Forms.Label()
        Me.labJobsRemain = New System.Windows.Forms.Label()
        Me.grpSpeed = New System.Windows.Forms.GroupBox()
        Me.chaSpeed = New Garviza.Common.Chart()
        Me.grpTimeLine = New System.Windows.Forms.GroupBox()
        Me.chaTimeline = New Garviza.Common.Chart()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpProgress = New System.Windows.Forms.GroupBox()
        Me.chaProgress = New Garviza.Common.Chart()
        Me.Tlp = New System.Windows.Forms.TableLayoutPanel()
        Me.grpSummary.SuspendLayout()
        Me.tlpSummary.SuspendLayout()
        Me.grpSpeed.SuspendLayout()
        Me.grpTimeLine.SuspendLayout()
        Me.grpProgress.SuspendLayout()
        Me.Tlp.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSummary
        '
        Me.grpSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSummary.BackColor = System.Drawing.SystemColors.Window
        Me.grpSummary.Controls.Add(Me.tlpSummary)
        Me.grpSummary.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSummary.Location = New System.Drawing.Point(413, 214)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Padding = New System.Windows.Forms.Padding(9)
        Me.grpSummary.Size = New System.Drawing.Size(268, 205)
        Me.grpSummary.TabIndex = 6
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Summary"
        Me.grpSummary.UseCompatibleTextRendering = True
        '
        'tlpSummary
        '
        Me.tlpSummary.ColumnCount = 1
        Me.tlpSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSummary.Controls.Add(Me.labJobsDone, 0, 0)
        Me.tlpSummary.Controls.Add(Me.labExpectedEnd, 0, 5)
        Me.tlpSummary.Controls.Add(Me.labTimeRemain, 0, 4)
        Me.tlpSummary.Controls.Add(Me.labBytesRemain, 0, 3)
        Me.tlpSummary.Controls.Add(Me.labBytesDone, 0, 2)
        Me.tlpSummary.Controls.Add(Me.labJobsRemain, 0, 1)
        Me.tlpSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSummary.Location = New System.Drawing.Point(9, 22)
        Me.tlpSummary.Name = "tlpSummary"
        Me.tlpSummary.RowCount = 6
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpSummary.Size = New System.Drawing.Size(250, 174)
        Me.tlpSummary.TabIndex = 13
        '
        'labJobsDone
        '
        Me.labJobsDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labJobsDone.Location = New System.Drawing.Point(3, 4)
        Me.labJobsDone.Name = "labJobsDone"
        Me.labJobsDone.Size = New System.Drawing.Size(244, 20)
        Me.labJobsDone.TabIndex = 7
        Me.labJobsDone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labJobsDone.UseCompatibleTextRendering = True
        '
        'labExpectedEnd
        '
        Me.labExpectedEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labExpectedEnd.Location = New System.Drawing.Point(3, 147)
        Me.labExpectedEnd.Name = "labExpectedEnd"
        Me.labExpectedEnd.Size = New System.Drawing.Size(244, 20)
        Me.labExpectedEnd.TabIndex = 12
        Me.labExpectedEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labExpectedEnd.UseCompatibleTextRendering = True
        '
        'labTimeRemain
        '
        Me.labTimeRemain.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labTimeRemain.Location = New System.Drawing.Point(3, 116)
        Me.labTimeRemain.Name = "labTimeRemain"
        Me.labTimeRemain.Size = New System.Drawing.Size(244, 20)
        Me.labTimeRemain.TabIndex = 11
        Me.labTimeRemain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labTimeRemain.UseCompatibleTextRendering = True
        '
        'labBytesRemain
        '
        Me.labBytesRemain.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labBytesRemain.Location = New System.Drawing.Point(3, 88)
        Me.labBytesRemain.Name = "labBytesRemain"
        Me.labBytesRemain.Size = New System.Drawing.Size(244, 20)
        Me.labBytesRemain.TabIndex = 10
        Me.labBytesRemain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labBytesRemain.UseCompatibleTextRendering = True
        '
        'labBytesDone
        '
        Me.labBytesDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labBytesDone.Location = New System.Drawing.Point(3, 60)
        Me.labBytesDone.Name = "labBytesDone"
        Me.labBytesDone.Size = New System.Drawing.Size(244, 20)
        Me.labBytesDone.TabIndex = 9
        Me.labBytesDone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labBytesDone.UseCompatibleTextRendering = True
        '
        'labJobsRemain
        '
        Me.labJobsRemain.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labJobsRemain.Location = New System.Drawing.Point(3, 32)
        Me.labJobsRemain.Name = "labJobsRemain"
        Me.labJobsRemain.Size = New System.Drawing.Size(244, 20)
        Me.labJobsRemain.TabIndex = 8
        Me.labJobsRemain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labJobsRemain.UseCompatibleTextRendering = True
        '
        'grpSpeed
        '
        Me.grpSpeed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.grpSpeed.Controls.Add(Me.chaSpeed)
        Me.grpSpeed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSpeed.Location = New System.Drawing.Point(208, 214)
        Me.grpSpeed.Name = "grpSpeed"
        Me.grpSpeed.Size = New System.Drawing.Size(199, 205)
        Me.grpSpeed.TabIndex = 2
        Me.grpSpeed.TabStop = False
        Me.grpSpeed.Text = "Speed"
        Me.grpSpeed.UseCompatibleTextRendering = True
        '
        'chaSpeed
        '
        Me.chaSpeed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chaSpeed.Location = New System.Drawing.Point(1, 25)
        Me.chaSpeed.Margin = New System.Windows.Forms.Padding(4)
        Me.chaSpeed.Name = "chaSpeed"
        Me.chaSpeed.Size = New System.Drawing.Size(186, 168)
        Me.chaSpeed.TabIndex = 0
        '
        'grpTimeLine
        '
        Me.grpTimeLine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTimeLine.BackColor = System.Drawing.SystemColors.Window
        Me.Tlp.SetColumnSpan(Me.grpTimeLine, 3)
        Me.grpTimeLine.Controls.Add(Me.chaTimeline)
        Me.grpTimeLine.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpTimeLine.Location = New System.Drawing.Point(3, 3)
        Me.grpTimeLine.Name = "grpTimeLine"
        Me.grpTimeLine.Size = New System.Drawing.Size(678, 205)
        Me.grpTimeLine.TabIndex = 0
        Me.grpTimeLine.TabStop = False
        Me.grpTimeLine.Text = "Timeline"
        Me.grpTimeLine.UseCompatibleTextRendering = True
        '
        'chaTimeline
        '
        Me.chaTimeline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chaTimeline.Location = New System.Drawing.Point(1, 19)
        Me.chaTimeline.Margin = New System.Windows.Forms.Padding(4)
        Me.chaTimeline.Name = "chaTimeline"
        Me.chaTimeline.Size = New System.Drawing.Size(671, 180)
        Me.chaTimeline.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(585, 426)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 30)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseCompatibleTextRendering = True
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'grpProgress
        '
        Me.grpProgress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProgress.BackColor = System.Drawing.SystemColors.Window
        Me.grpProgress.Controls.Add(Me.chaProgress)
        Me.grpProgress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProgress.Location = New System.Drawing.Point(3, 214)
        Me.grpProgress.Name = "grpProgress"
        Me.grpProgress.Size = New System.Drawing.Size(199, 205)
        Me.grpProgress.TabIndex = 4
        Me.grpProgress.TabStop = False
        Me.grpProgress.Text = "Progress"
        Me.grpProgress.UseCompatibleTextRendering = True
        '
        'chaProgress
        '
        Me.chaProgress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chaProgress.Location = New System.Drawing.Point(1, 25)
        Me.chaProgress.Margin = New System.Windows.Forms.Padding(4)
        Me.chaProgress.Name = "chaProgress"
        Me.chaProgress.Size = New System.Drawing.Size(186, 168)
        Me.chaProgress.TabIndex = 0
        '
        'Tlp
        '
        Me.Tlp.BackColor = System.Drawing.Color.Transparent
        Me.Tlp.ColumnCount = 3
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.Tlp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.Tlp.Controls.Add(Me.btnClose, 2, 2)
        Me.Tlp.Controls.Add(Me.grpTimeLine, 0, 0)
        Me.Tlp.Controls.Add(Me.grpSummary, 2, 1)
        Me.Tlp.Controls.Add(Me.grpProgress, 0, 1)
        Me.Tlp.Controls.Add(Me.grpSpeed, 1, 1)
        Me.Tlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tlp.Location = New System.Drawing.Point(4, 4)
        Me.Tlp.Name = "Tlp"
        Me.Tlp.RowCount = 3
        Me.Tlp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.Tlp.Size = New System.Drawing.Size(684, 459)
        Me.Tlp.TabIndex = 14
        '
        'StatisticForm
        '
        Me.AcceptButton = Me.btnClose
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(692, 467)
        Me.Controls.Add(Me.Tlp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "StatisticForm"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Text = "Statistic"
        Me.grpSummary.ResumeLayout(False)
        Me.tlpSummary.ResumeLayout(False)
        Me.grpSpeed.ResumeLayout(False)
        Me.grpTimeLine.ResumeLayout(False)
        Me.grpProgress.ResumeLayout(False)
        Me.Tlp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chaSpeed As Garviza.Common.Chart
    Friend WithEvents chaTimeline As Garviza.Common.Chart
    Private WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents chaProgress As Garviza.Common.Chart
    Friend WithEvents Tlp As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpSummary As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labJobsRemain As System.Windows.Forms.Label
    Private WithEvents labJobsDone As System.Windows.Forms.Label
    Private WithEvents labBytesDone As System.Windows.Forms.Label
    Private WithEvents labBytesRemain As System.Windows.Forms.Label
    Private WithEvents labTimeRemain As System.Windows.Forms.Label
    Private WithEvents labExpectedEnd As System.Windows.Forms.Label
    Private WithEvents grpSummary As System.Windows.Forms.GroupBox
    Private WithEvents grpSpeed As System.Windows.Forms.GroupBox
    Private WithEvents grpTimeLine As System.Windows.Forms.GroupBox
    Private WithEvents grpProgress As System.Windows.Forms.GroupBox
End Class
