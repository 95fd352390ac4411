<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServerForm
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
        Me.tlpServer = New System.Windows.Forms.TableLayoutPanel
        Me.labHost = New System.Windows.Forms.Label
        Me.typHost = New Garviza.Common.TypeBox
        Me.labPort = New System.Windows.Forms.Label
        Me.typPort = New Garviza.Common.TypeBox
        Me.labConnections = New System.Windows.Forms.Label
        Me.typConnections = New Garviza.Common.TypeBox
        Me.labRetry = New System.Windows.Forms.Label
        Me.typRetry = New Garviza.Common.TypeBox
        Me.labPriority = New System.Windows.Forms.Label
        Me.comPriority = New System.Windows.Forms.ComboBox
        Me.labAccounts = New System.Windows.Forms.Label
        Me.clbAccounts = New System.Windows.Forms.CheckedListBox
        Me.labRemark = New System.Windows.Forms.Label
        Me.typRemark = New Garviza.Common.TypeBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpServer
        '
        Me.tlpServer.ColumnCount = 2
        Me.tlpServer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpServer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpServer.Controls.Add(Me.labHost, 0, 0)
        Me.tlpServer.Controls.Add(Me.typHost, 1, 0)
        Me.tlpServer.Controls.Add(Me.labPort, 0, 1)
        Me.tlpServer.Controls.Add(Me.typPort, 1, 1)
        Me.tlpServer.Controls.Add(Me.labConnections, 0, 2)
        Me.tlpServer.Controls.Add(Me.typConnections, 1, 2)
        Me.tlpServer.Controls.Add(Me.labRetry, 0, 3)
        Me.tlpServer.Controls.Add(Me.typRetry, 1, 3)
        Me.tlpServer.Controls.Add(Me.labPriority, 0, 4)
        Me.tlpServer.Controls.Add(Me.comPriority, 1, 4)
        Me.tlpServer.Controls.Add(Me.labAccounts, 0, 5)
        Me.tlpServer.Controls.Add(Me.clbAccounts, 1, 5)
        Me.tlpServer.Controls.Add(Me.labRemark, 0, 6)
        Me.tlpServer.Controls.Add(Me.typRemark, 1, 6)
        Me.tlpServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpServer.Location = New System.Drawing.Point(8, 8)
        Me.tlpServer.Name = "tlpServer"
        Me.tlpServer.RowCount = 7
        Me.tlpServer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpServer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpServer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpServer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpServer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpServer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpServer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpServer.TabIndex = 0
        '
        'labHost
        '
        Me.labHost.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labHost.AutoSize = True
        Me.labHost.Name = "labHost"
        Me.labHost.TabIndex = 0
        Me.labHost.Text = "&Host"
        Me.labHost.UseCompatibleTextRendering = True
        '
        'typHost
        '
        Me.ToolTip.SetToolTip(Me.typHost, "Name or address of the news server")
        Me.typHost.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typHost.AutoSelect = True
        Me.typHost.AutoTrim = True
        Me.typHost.Name = "typHost"
        Me.typHost.Required = True
        Me.typHost.TabIndex = 1
        Me.typHost.Type = Garviza.Common.TypeBox.Types.String
        '
        'labPort
        '
        Me.labPort.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPort.AutoSize = True
        Me.labPort.Name = "labPort"
        Me.labPort.TabIndex = 2
        Me.labPort.Text = "&Port"
        Me.labPort.UseCompatibleTextRendering = True
        '
        'typPort
        '
        Me.ToolTip.SetToolTip(Me.typPort, "Port of the news server (119 for NNTP)")
        Me.typPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typPort.AutoSelect = True
        Me.typPort.Name = "typPort"
        Me.typPort.TabIndex = 3
        Me.typPort.Type = Garviza.Common.TypeBox.Types.Integer
        '
        'labConnections
        '
        Me.labConnections.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labConnections.AutoSize = True
        Me.labConnections.Name = "labConnections"
        Me.labConnections.TabIndex = 4
        Me.labConnections.Text = "C&onnections"
        Me.labConnections.UseCompatibleTextRendering = True
        '
        'typConnections
        '
        Me.ToolTip.SetToolTip(Me.typConnections, "Connections the server allows at once")
        Me.typConnections.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typConnections.AutoSelect = True
        Me.typConnections.Name = "typConnections"
        Me.typConnections.TabIndex = 5
        Me.typConnections.Type = Garviza.Common.TypeBox.Types.Integer
        '
        'labRetry
        '
        Me.labRetry.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labRetry.AutoSize = True
        Me.labRetry.Name = "labRetry"
        Me.labRetry.TabIndex = 6
        Me.labRetry.Text = "&Retry"
        Me.labRetry.UseCompatibleTextRendering = True
        '
        'typRetry
        '
        Me.ToolTip.SetToolTip(Me.typRetry, "Seconds to wait before a failed server is tried again")
        Me.typRetry.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typRetry.AutoSelect = True
        Me.typRetry.Name = "typRetry"
        Me.typRetry.TabIndex = 7
        Me.typRetry.Type = Garviza.Common.TypeBox.Types.Integer
        '
        'labPriority
        '
        Me.labPriority.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPriority.AutoSize = True
        Me.labPriority.Name = "labPriority"
        Me.labPriority.TabIndex = 8
        Me.labPriority.Text = "P&riority"
        Me.labPriority.UseCompatibleTextRendering = True
        '
        'comPriority
        '
        Me.ToolTip.SetToolTip(Me.comPriority, "Servers with a higher priority are used first")
        Me.comPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comPriority.Name = "comPriority"
        Me.comPriority.TabIndex = 9
        '
        'labAccounts
        '
        Me.labAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labAccounts.AutoSize = True
        Me.labAccounts.Name = "labAccounts"
        Me.labAccounts.TabIndex = 10
        Me.labAccounts.Text = "&Accounts"
        Me.labAccounts.UseCompatibleTextRendering = True
        '
        'clbAccounts
        '
        Me.ToolTip.SetToolTip(Me.clbAccounts, "Accounts used on this server")
        Me.clbAccounts.CheckOnClick = True
        Me.clbAccounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbAccounts.IntegralHeight = False
        Me.clbAccounts.Name = "clbAccounts"
        Me.clbAccounts.Size = New System.Drawing.Size(320, 100)
        Me.clbAccounts.TabIndex = 11
        '
        'labRemark
        '
        Me.labRemark.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labRemark.AutoSize = True
        Me.labRemark.Name = "labRemark"
        Me.labRemark.TabIndex = 12
        Me.labRemark.Text = "R&emark"
        Me.labRemark.UseCompatibleTextRendering = True
        '
        'typRemark
        '
        Me.ToolTip.SetToolTip(Me.typRemark, "Your own remark on this server")
        Me.typRemark.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typRemark.AutoSelect = True
        Me.typRemark.Name = "typRemark"
        Me.typRemark.TabIndex = 13
        Me.typRemark.Type = Garviza.Common.TypeBox.Types.String
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(336, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(234, 304)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'ServerForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(440, 364)
        Me.Controls.Add(Me.tlpServer)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "ServerForm"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 52)
        Me.Text = "Server"
        Me.tlpServer.ResumeLayout(False)
        Me.tlpServer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpServer As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labHost As System.Windows.Forms.Label
    Friend WithEvents typHost As Garviza.Common.TypeBox
    Private WithEvents labPort As System.Windows.Forms.Label
    Private WithEvents typPort As Garviza.Common.TypeBox
    Private WithEvents labConnections As System.Windows.Forms.Label
    Private WithEvents typConnections As Garviza.Common.TypeBox
    Private WithEvents labRetry As System.Windows.Forms.Label
    Private WithEvents typRetry As Garviza.Common.TypeBox
    Private WithEvents labPriority As System.Windows.Forms.Label
    Private WithEvents comPriority As System.Windows.Forms.ComboBox
    Private WithEvents labAccounts As System.Windows.Forms.Label
    Private WithEvents clbAccounts As System.Windows.Forms.CheckedListBox
    Private WithEvents labRemark As System.Windows.Forms.Label
    Private WithEvents typRemark As Garviza.Common.TypeBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
