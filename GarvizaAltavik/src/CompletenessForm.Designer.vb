<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompletenessForm
    Inherits MyForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tlp1 = New System.Windows.Forms.TableLayoutPanel()
        Me.labAvailable = New System.Windows.Forms.Label()
        Me.labRepair = New System.Windows.Forms.Label()
        Me.labMissing = New System.Windows.Forms.Label()
        Me.labSeries = New System.Windows.Forms.Label()
        Me.labAvailableColor = New System.Windows.Forms.Label()
        Me.labMissingColor = New System.Windows.Forms.Label()
        Me.labRepairColor = New System.Windows.Forms.Label()
        Me.labGraph = New System.Windows.Forms.Label()
        Me.labParts = New System.Windows.Forms.Label()
        Me.labAvailableCount = New System.Windows.Forms.Label()
        Me.labMissingCount = New System.Windows.Forms.Label()
        Me.labRepairCount = New System.Windows.Forms.Label()
        Me.chkRepair = New System.Windows.Forms.CheckBox()
        Me.chkAvailable = New System.Windows.Forms.CheckBox()
        Me.Tlp2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.enbSeries = New Garviza.Common.EntryBox()
        Me.Tlp1.SuspendLayout()
        Me.Tlp2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tlp1
        '
        Me.Tlp1.ColumnCount = 4
        Me.Tlp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.Tlp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.Tlp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.Tlp1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Tlp1.Controls.Add(Me.labAvailable, 0, 1)
        Me.Tlp1.Controls.Add(Me.labRepair, 0, 3)
        Me.Tlp1.Controls.Add(Me.labMissing, 0, 2)
        Me.Tlp1.Controls.Add(Me.labSeries, 0, 0)
        Me.Tlp1.Controls.Add(Me.labAvailableColor, 1, 1)
        Me.Tlp1.Controls.Add(Me.labMissingColor, 1, 2)
        Me.Tlp1.Controls.Add(Me.labRepairColor, 1, 3)
        Me.Tlp1.Controls.Add(Me.labGraph, 1, 4)
        Me.Tlp1.Controls.Add(Me.labParts, 0, 4)
        Me.Tlp1.Controls.Add(Me.labAvailableCount, 2, 1)
        Me.Tlp1.Controls.Add(Me.labMissingCount, 2, 2)
        Me.Tlp1.Controls.Add(Me.labRepairCount, 2, 3)
        Me.Tlp1.Controls.Add(Me.chkRepair, 3, 3)
        Me.Tlp1.Controls.Add(Me.chkAvailable, 3, 1)
        Me.Tlp1.Controls.Add(Me.Tlp2, 0, 5)
        Me.Tlp1.Controls.Add(Me.enbSeries, 1, 0)
        Me.Tlp1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tlp1.Location = New System.Drawing.Point(3, 3)
        Me.Tlp1.Name = "Tlp1"
        Me.Tlp1.RowCount = 6
        Me.Tlp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.Tlp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.Tlp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.Tlp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.Tlp1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.Tlp1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.Tlp1.Size = New System.Drawing.Size(436, 211)
        Me.Tlp1.TabIndex = 0
        '
        'labAvailable
        '
        Me.labAvailable.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labAvailable.AutoSize = True
        Me.labAvailable.Location = New System.Drawing.Point(3, 42)
        Me.labAvailable.Name = "labAvailable"
        Me.labAvailable.Size = New System.Drawing.Size(65, 17)
        Me.labAvailable.TabIndex = 3
        Me.labAvailable.Text = "Available"
        '
        'labRepair
        '
        Me.labRepair.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labRepair.AutoSize = True
        Me.labRepair.Location = New System.Drawing.Point(3, 110)
        Me.labRepair.Name = "labRepair"
        Me.labRepair.Size = New System.Drawing.Size(50, 17)
        Me.labRepair.TabIndex = 10
        Me.labRepair.Text = "Repair"
        '
        'labMissing
        '
        Me.labMissing.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labMissing.AutoSize = True
        Me.labMissing.Location = New System.Drawing.Point(3, 76)
        Me.labMissing.Name = "labMissing"
        Me.labMissing.Size = New System.Drawing.Size(55, 17)
        Me.labMissing.TabIndex = 7
        Me.labMissing.Text = "Missing"
        '
        'labSeries
        '
        Me.labSeries.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labSeries.AutoSize = True
        Me.labSeries.Location = New System.Drawing.Point(3, 8)
        Me.labSeries.Name = "labSeries"
        Me.labSeries.Size = New System.Drawing.Size(48, 17)
        Me.labSeries.TabIndex = 1
        Me.labSeries.Text = "Series"
        '
        'labAvailableColor
        '
        Me.labAvailableColor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labAvailableColor.BackColor = System.Drawing.Color.YellowGreen
        Me.labAvailableColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labAvailableColor.Location = New System.Drawing.Point(74, 40)
        Me.labAvailableColor.Name = "labAvailableColor"
        Me.labAvailableColor.Size = New System.Drawing.Size(21, 21)
        Me.labAvailableColor.TabIndex = 4
        '
        'labMissingColor
        '
        Me.labMissingColor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labMissingColor.BackColor = System.Drawing.Color.Red
        Me.labMissingColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labMissingColor.Location = New System.Drawing.Point(74, 74)
        Me.labMissingColor.Name = "labMissingColor"
        Me.labMissingColor.Size = New System.Drawing.Size(21, 21)
        Me.labMissingColor.TabIndex = 8
        '
        'labRepairColor
        '
        Me.labRepairColor.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labRepairColor.BackColor = System.Drawing.Color.Orange
        Me.labRepairColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labRepairColor.Location = New System.Drawing.Point(74, 108)
        Me.labRepairColor.Name = "labRepairColor"
        Me.labRepairColor.Size = New System.Drawing.Size(21, 21)
        Me.labRepairColor.TabIndex = 11
        '
        'labGraph
        '
        Me.labGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labGraph.AutoSize = True
        Me.labGraph.BackColor = System.Drawing.SystemColors.Window
        Me.labGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tlp1.SetColumnSpan(Me.labGraph, 3)
        Me.labGraph.Location = New System.Drawing.Point(74, 139)
        Me.labGraph.Margin = New System.Windows.Forms.Padding(3)
        Me.labGraph.Name = "labGraph"
        Me.labGraph.Size = New System.Drawing.Size(359, 28)
        Me.labGraph.TabIndex = 15
        '
        'labParts
        '
        Me.labParts.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labParts.AutoSize = True
        Me.labParts.Location = New System.Drawing.Point(3, 144)
        Me.labParts.Name = "labParts"
        Me.labParts.Size = New System.Drawing.Size(41, 17)
        Me.labParts.TabIndex = 14
        Me.labParts.Text = "Parts"
        '
        'labAvailableCount
        '
        Me.labAvailableCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labAvailableCount.AutoSize = True
        Me.labAvailableCount.BackColor = System.Drawing.SystemColors.Window
        Me.labAvailableCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labAvailableCount.Location = New System.Drawing.Point(101, 38)
        Me.labAvailableCount.Name = "labAvailableCount"
        Me.labAvailableCount.Padding = New System.Windows.Forms.Padding(3)
        Me.labAvailableCount.Size = New System.Drawing.Size(8, 25)
        Me.labAvailableCount.TabIndex = 5
        Me.labAvailableCount.UseMnemonic = False
        Me.labAvailableCount.UseCompatibleTextRendering = True
        '
        'labMissingCount
        '
        Me.labMissingCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labMissingCount.AutoSize = True
        Me.labMissingCount.BackColor = System.Drawing.SystemColors.Window
        Me.labMissingCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labMissingCount.Location = New System.Drawing.Point(101, 72)
        Me.labMissingCount.Name = "labMissingCount"
        Me.labMissingCount.Padding = New System.Windows.Forms.Padding(3)
        Me.labMissingCount.Size = New System.Drawing.Size(8, 25)
        Me.labMissingCount.TabIndex = 9
        Me.labMissingCount.UseMnemonic = False
        Me.labMissingCount.UseCompatibleTextRendering = True
        '
        'labRepairCount
        '
        Me.labRepairCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labRepairCount.AutoSize = True
        Me.labRepairCount.BackColor = System.Drawing.SystemColors.Window
        Me.labRepairCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labRepairCount.Location = New System.Drawing.Point(101, 106)
        Me.labRepairCount.Name = "labRepairCount"
        Me.labRepairCount.Padding = New System.Windows.Forms.Padding(3)
        Me.labRepairCount.Size = New System.Drawing.Size(8, 25)
        Me.labRepairCount.TabIndex = 12
        Me.labRepairCount.UseMnemonic = False
        Me.labRepairCount.UseCompatibleTextRendering = True
        '
        'chkRepair
        '
        Me.chkRepair.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkRepair.AutoSize = True
        Me.chkRepair.Location = New System.Drawing.Point(115, 110)
        Me.chkRepair.Name = "chkRepair"
        Me.chkRepair.Size = New System.Drawing.Size(18, 17)
        Me.chkRepair.TabIndex = 13
        Me.ToolTip.SetToolTip(Me.chkRepair, "Force download")
        Me.chkRepair.UseVisualStyleBackColor = True
        '
        'chkAvailable
        '
        Me.chkAvailable.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAvailable.AutoSize = True
        Me.chkAvailable.Location = New System.Drawing.Point(115, 42)
        Me.chkAvailable.Name = "chkAvailable"
        Me.chkAvailable.Size = New System.Drawing.Size(18, 17)
        Me.chkAvailable.TabIndex = 6
        Me.ToolTip.SetToolTip(Me.chkAvailable, "Force download")
        Me.chkAvailable.UseVisualStyleBackColor = True
        '
        'Tlp2
        '
        Me.Tlp2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tlp2.ColumnCount = 2
        Me.Tlp1.SetColumnSpan(Me.Tlp2, 4)
        Me.Tlp2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.Tlp2.Controls.Add(Me.btnClose, 0, 0)
        Me.Tlp2.Controls.Add(Me.btnSave, 1, 0)
        Me.Tlp2.Location = New System.Drawing.Point(0, 170)
        Me.Tlp2.Margin = New System.Windows.Forms.Padding(0)
        Me.Tlp2.Name = "Tlp2"
        Me.Tlp2.RowCount = 1
        Me.Tlp2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Tlp2.Size = New System.Drawing.Size(436, 41)
        Me.Tlp2.TabIndex = 16
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(235, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 18
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Location = New System.Drawing.Point(337, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(96, 32)
        Me.btnSave.TabIndex = 17
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'enbSeries
        '
        Me.enbSeries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.enbSeries.BackColor = System.Drawing.SystemColors.Window
        Me.enbSeries.BorderStyle = Garviza.Common.Themes.BorderStyles.Single
        Me.Tlp1.SetColumnSpan(Me.enbSeries, 3)
        Me.enbSeries.Enabled = False
        Me.enbSeries.Location = New System.Drawing.Point(74, 3)
        Me.enbSeries.Name = "enbSeries"
        Me.enbSeries.Size = New System.Drawing.Size(359, 28)
        Me.enbSeries.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.enbSeries, "Type of file(s) as registered")
        '
        'CompletenessForm
        '
        Me.AcceptButton = Me.btnSave
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(442, 217)
        Me.Controls.Add(Me.Tlp1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "CompletenessForm"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Completeness"
        Me.Tlp1.ResumeLayout(False)
        Me.Tlp1.PerformLayout()
        Me.Tlp2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tlp1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labGraph As System.Windows.Forms.Label
    Friend WithEvents labSeries As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents labAvailable As System.Windows.Forms.Label
    Friend WithEvents labRepair As System.Windows.Forms.Label
    Friend WithEvents labMissing As System.Windows.Forms.Label
    Friend WithEvents labAvailableColor As System.Windows.Forms.Label
    Friend WithEvents labMissingColor As System.Windows.Forms.Label
    Friend WithEvents labRepairColor As System.Windows.Forms.Label
    Friend WithEvents labParts As System.Windows.Forms.Label
    Friend WithEvents labAvailableCount As System.Windows.Forms.Label
    Friend WithEvents labMissingCount As System.Windows.Forms.Label
    Friend WithEvents labRepairCount As System.Windows.Forms.Label
    Friend WithEvents chkRepair As System.Windows.Forms.CheckBox
    Friend WithEvents chkAvailable As System.Windows.Forms.CheckBox
    Friend WithEvents Tlp2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents enbSeries As Common.EntryBox
End Class
