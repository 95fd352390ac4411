<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewsgroupForm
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
        Me.tlpNewsgroup = New System.Windows.Forms.TableLayoutPanel
        Me.labNewsgroup = New System.Windows.Forms.Label
        Me.typNewsgroup = New Garviza.Common.TypeBox
        Me.labServers = New System.Windows.Forms.Label
        Me.clbServers = New System.Windows.Forms.CheckedListBox
        Me.labPriority = New System.Windows.Forms.Label
        Me.comPriority = New System.Windows.Forms.ComboBox
        Me.labPath = New System.Windows.Forms.Label
        Me.typPath = New Garviza.Common.TypeBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpNewsgroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpNewsgroup
        '
        Me.tlpNewsgroup.ColumnCount = 2
        Me.tlpNewsgroup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpNewsgroup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNewsgroup.Controls.Add(Me.labNewsgroup, 0, 0)
        Me.tlpNewsgroup.Controls.Add(Me.typNewsgroup, 1, 0)
        Me.tlpNewsgroup.Controls.Add(Me.labServers, 0, 1)
        Me.tlpNewsgroup.Controls.Add(Me.clbServers, 1, 1)
        Me.tlpNewsgroup.Controls.Add(Me.labPriority, 0, 2)
        Me.tlpNewsgroup.Controls.Add(Me.comPriority, 1, 2)
        Me.tlpNewsgroup.Controls.Add(Me.labPath, 0, 3)
        Me.tlpNewsgroup.Controls.Add(Me.typPath, 1, 3)
        Me.tlpNewsgroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpNewsgroup.Location = New System.Drawing.Point(8, 8)
        Me.tlpNewsgroup.Name = "tlpNewsgroup"
        Me.tlpNewsgroup.RowCount = 4
        Me.tlpNewsgroup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpNewsgroup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNewsgroup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpNewsgroup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpNewsgroup.TabIndex = 0
        '
        'labNewsgroup
        '
        Me.labNewsgroup.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labNewsgroup.AutoSize = True
        Me.labNewsgroup.Name = "labNewsgroup"
        Me.labNewsgroup.TabIndex = 0
        Me.labNewsgroup.Text = "&Newsgroup"
        Me.labNewsgroup.UseCompatibleTextRendering = True
        '
        'typNewsgroup
        '
        Me.ToolTip.SetToolTip(Me.typNewsgroup, "Newsgroup whose servers are set")
        Me.typNewsgroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typNewsgroup.Name = "typNewsgroup"
        Me.typNewsgroup.ReadOnly = True
        Me.typNewsgroup.TabIndex = 1
        Me.typNewsgroup.TabStop = False
        Me.typNewsgroup.Type = Garviza.Common.TypeBox.Types.String
        '
        'labServers
        '
        Me.labServers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labServers.AutoSize = True
        Me.labServers.Name = "labServers"
        Me.labServers.TabIndex = 2
        Me.labServers.Text = "&Servers"
        Me.labServers.UseCompatibleTextRendering = True
        '
        'clbServers
        '
        Me.ToolTip.SetToolTip(Me.clbServers, "Servers the newsgroup is read from")
        Me.clbServers.CheckOnClick = True
        Me.clbServers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbServers.IntegralHeight = False
        Me.clbServers.Name = "clbServers"
        Me.clbServers.Size = New System.Drawing.Size(320, 100)
        Me.clbServers.TabIndex = 3
        '
        'labPriority
        '
        Me.labPriority.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPriority.AutoSize = True
        Me.labPriority.Name = "labPriority"
        Me.labPriority.TabIndex = 4
        Me.labPriority.Text = "P&riority"
        Me.labPriority.UseCompatibleTextRendering = True
        '
        'comPriority
        '
        Me.ToolTip.SetToolTip(Me.comPriority, "Servers with a higher priority are used first for this newsgroup")
        Me.comPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comPriority.Name = "comPriority"
        Me.comPriority.TabIndex = 5
        '
        'labPath
        '
        Me.labPath.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPath.AutoSize = True
        Me.labPath.Name = "labPath"
        Me.labPath.TabIndex = 6
        Me.labPath.Text = "&Path"
        Me.labPath.UseCompatibleTextRendering = True
        '
        'typPath
        '
        Me.ToolTip.SetToolTip(Me.typPath, "Folder where articles of this newsgroup are saved")
        Me.typPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typPath.AutoSelect = True
        Me.typPath.AutoTrim = True
        Me.typPath.Name = "typPath"
        Me.typPath.TabIndex = 7
        Me.typPath.Type = Garviza.Common.TypeBox.Types.String
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(336, 214)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(234, 214)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'NewsgroupForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(440, 274)
        Me.Controls.Add(Me.tlpNewsgroup)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "NewsgroupForm"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 52)
        Me.Text = "Newsgroup"
        Me.tlpNewsgroup.ResumeLayout(False)
        Me.tlpNewsgroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpNewsgroup As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labNewsgroup As System.Windows.Forms.Label
    Private WithEvents typNewsgroup As Garviza.Common.TypeBox
    Private WithEvents labServers As System.Windows.Forms.Label
    Private WithEvents clbServers As System.Windows.Forms.CheckedListBox
    Private WithEvents labPriority As System.Windows.Forms.Label
    Private WithEvents comPriority As System.Windows.Forms.ComboBox
    Private WithEvents labPath As System.Windows.Forms.Label
    Private WithEvents typPath As Garviza.Common.TypeBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
