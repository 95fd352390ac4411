<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuitForm
    Inherits MyForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlpQuit = New System.Windows.Forms.TableLayoutPanel
        Me.radNow = New System.Windows.Forms.RadioButton
        Me.radQueueComplete = New System.Windows.Forms.RadioButton
        Me.radTime = New System.Windows.Forms.RadioButton
        Me.labTime = New System.Windows.Forms.Label
        Me.dtpTime = New System.Windows.Forms.DateTimePicker
        Me.labMode = New System.Windows.Forms.Label
        Me.comMode = New System.Windows.Forms.ComboBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpQuit.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpQuit
        '
        Me.tlpQuit.ColumnCount = 2
        Me.tlpQuit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tlpQuit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpQuit.Controls.Add(Me.radNow, 0, 0)
        Me.tlpQuit.Controls.Add(Me.radQueueComplete, 0, 1)
        Me.tlpQuit.Controls.Add(Me.radTime, 0, 2)
        Me.tlpQuit.Controls.Add(Me.labTime, 0, 3)
        Me.tlpQuit.Controls.Add(Me.dtpTime, 1, 3)
        Me.tlpQuit.Controls.Add(Me.labMode, 0, 4)
        Me.tlpQuit.Controls.Add(Me.comMode, 1, 4)
        Me.tlpQuit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpQuit.Location = New System.Drawing.Point(8, 8)
        Me.tlpQuit.Name = "tlpQuit"
        Me.tlpQuit.RowCount = 5
        Me.tlpQuit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpQuit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpQuit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpQuit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpQuit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpQuit.TabIndex = 0
        '
        'radNow
        '
        Me.tlpQuit.SetColumnSpan(Me.radNow, 2)
        Me.ToolTip.SetToolTip(Me.radNow, "Quit the program at once")
        Me.radNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radNow.AutoSize = True
        Me.radNow.Name = "radNow"
        Me.radNow.TabIndex = 1
        Me.radNow.Text = "Quit &now"
        Me.radNow.UseCompatibleTextRendering = True
        '
        'radQueueComplete
        '
        Me.tlpQuit.SetColumnSpan(Me.radQueueComplete, 2)
        Me.ToolTip.SetToolTip(Me.radQueueComplete, "Quit as soon as the download queue is empty")
        Me.radQueueComplete.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radQueueComplete.AutoSize = True
        Me.radQueueComplete.Name = "radQueueComplete"
        Me.radQueueComplete.TabIndex = 3
        Me.radQueueComplete.Text = "Quit when the &downloads are completed"
        Me.radQueueComplete.UseCompatibleTextRendering = True
        '
        'radTime
        '
        Me.tlpQuit.SetColumnSpan(Me.radTime, 2)
        Me.ToolTip.SetToolTip(Me.radTime, "Quit at the time given below")
        Me.radTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radTime.AutoSize = True
        Me.radTime.Name = "radTime"
        Me.radTime.TabIndex = 5
        Me.radTime.Text = "Quit at this &time:"
        Me.radTime.UseCompatibleTextRendering = True
        '
        'labTime
        '
        Me.labTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labTime.AutoSize = True
        Me.labTime.Name = "labTime"
        Me.labTime.TabIndex = 6
        Me.labTime.Text = "T&ime"
        Me.labTime.UseCompatibleTextRendering = True
        '
        'dtpTime
        '
        Me.ToolTip.SetToolTip(Me.dtpTime, "Time to quit")
        Me.dtpTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.ShowUpDown = True
        Me.dtpTime.TabIndex = 7
        '
        'labMode
        '
        Me.labMode.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labMode.AutoSize = True
        Me.labMode.Name = "labMode"
        Me.labMode.TabIndex = 8
        Me.labMode.Text = "&Then"
        Me.labMode.UseCompatibleTextRendering = True
        '
        'comMode
        '
        Me.ToolTip.SetToolTip(Me.comMode, "What the computer does after quitting")
        Me.comMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comMode.Name = "comMode"
        Me.comMode.TabIndex = 9
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(296, 174)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(194, 174)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'QuitForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(400, 234)
        Me.Controls.Add(Me.tlpQuit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "QuitForm"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 52)
        Me.Text = "Quit"
        Me.tlpQuit.ResumeLayout(False)
        Me.tlpQuit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpQuit As System.Windows.Forms.TableLayoutPanel
    Private WithEvents radNow As System.Windows.Forms.RadioButton
    Private WithEvents radQueueComplete As System.Windows.Forms.RadioButton
    Private WithEvents radTime As System.Windows.Forms.RadioButton
    Private WithEvents labTime As System.Windows.Forms.Label
    Private WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Private WithEvents labMode As System.Windows.Forms.Label
    Private WithEvents comMode As System.Windows.Forms.ComboBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
