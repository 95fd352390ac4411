<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountForm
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
        Me.tlpAccount = New System.Windows.Forms.TableLayoutPanel
        Me.labName = New System.Windows.Forms.Label
        Me.typName = New Garviza.Common.TypeBox
        Me.labUsername = New System.Windows.Forms.Label
        Me.typUsername = New Garviza.Common.TypeBox
        Me.labPassword = New System.Windows.Forms.Label
        Me.typPassword = New Garviza.Common.TypeBox
        Me.labInterval = New System.Windows.Forms.Label
        Me.comInterval = New System.Windows.Forms.ComboBox
        Me.labRetry = New System.Windows.Forms.Label
        Me.typRetry = New Garviza.Common.TypeBox
        Me.labPriority = New System.Windows.Forms.Label
        Me.comPriority = New System.Windows.Forms.ComboBox
        Me.labRemark = New System.Windows.Forms.Label
        Me.typRemark = New Garviza.Common.TypeBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpAccount.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpAccount
        '
        Me.tlpAccount.ColumnCount = 2
        Me.tlpAccount.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpAccount.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAccount.Controls.Add(Me.labName, 0, 0)
        Me.tlpAccount.Controls.Add(Me.typName, 1, 0)
        Me.tlpAccount.Controls.Add(Me.labUsername, 0, 1)
        Me.tlpAccount.Controls.Add(Me.typUsername, 1, 1)
        Me.tlpAccount.Controls.Add(Me.labPassword, 0, 2)
        Me.tlpAccount.Controls.Add(Me.typPassword, 1, 2)
        Me.tlpAccount.Controls.Add(Me.labInterval, 0, 3)
        Me.tlpAccount.Controls.Add(Me.comInterval, 1, 3)
        Me.tlpAccount.Controls.Add(Me.labRetry, 0, 4)
        Me.tlpAccount.Controls.Add(Me.typRetry, 1, 4)
        Me.tlpAccount.Controls.Add(Me.labPriority, 0, 5)
        Me.tlpAccount.Controls.Add(Me.comPriority, 1, 5)
        Me.tlpAccount.Controls.Add(Me.labRemark, 0, 6)
        Me.tlpAccount.Controls.Add(Me.typRemark, 1, 6)
        Me.tlpAccount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAccount.Location = New System.Drawing.Point(8, 8)
        Me.tlpAccount.Name = "tlpAccount"
        Me.tlpAccount.RowCount = 7
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpAccount.TabIndex = 0
        '
        'labName
        '
        Me.labName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labName.AutoSize = True
        Me.labName.Name = "labName"
        Me.labName.TabIndex = 0
        Me.labName.Text = "&Name"
        Me.labName.UseCompatibleTextRendering = True
        '
        'typName
        '
        Me.ToolTip.SetToolTip(Me.typName, "Name of the account")
        Me.typName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typName.AutoSelect = True
        Me.typName.AutoTrim = True
        Me.typName.Name = "typName"
        Me.typName.Required = True
        Me.typName.TabIndex = 1
        Me.typName.Type = Garviza.Common.TypeBox.Types.String
        '
        'labUsername
        '
        Me.labUsername.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labUsername.AutoSize = True
        Me.labUsername.Name = "labUsername"
        Me.labUsername.TabIndex = 2
        Me.labUsername.Text = "&Username"
        Me.labUsername.UseCompatibleTextRendering = True
        '
        'typUsername
        '
        Me.ToolTip.SetToolTip(Me.typUsername, "User name given to the server")
        Me.typUsername.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typUsername.AutoSelect = True
        Me.typUsername.Name = "typUsername"
        Me.typUsername.TabIndex = 3
        Me.typUsername.Type = Garviza.Common.TypeBox.Types.String
        '
        'labPassword
        '
        Me.labPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPassword.AutoSize = True
        Me.labPassword.Name = "labPassword"
        Me.labPassword.TabIndex = 4
        Me.labPassword.Text = "Pass&word"
        Me.labPassword.UseCompatibleTextRendering = True
        '
        'typPassword
        '
        Me.ToolTip.SetToolTip(Me.typPassword, "Password given to the server")
        Me.typPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typPassword.AutoSelect = True
        Me.typPassword.Name = "typPassword"
        Me.typPassword.TabIndex = 5
        Me.typPassword.Type = Garviza.Common.TypeBox.Types.String
        Me.typPassword.UseSystemPasswordChar = True
        '
        'labInterval
        '
        Me.labInterval.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labInterval.AutoSize = True
        Me.labInterval.Name = "labInterval"
        Me.labInterval.TabIndex = 6
        Me.labInterval.Text = "&Interval"
        Me.labInterval.UseCompatibleTextRendering = True
        '
        'comInterval
        '
        Me.ToolTip.SetToolTip(Me.comInterval, "How often the download counter starts again at zero")
        Me.comInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comInterval.Name = "comInterval"
        Me.comInterval.TabIndex = 7
        '
        'labRetry
        '
        Me.labRetry.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labRetry.AutoSize = True
        Me.labRetry.Name = "labRetry"
        Me.labRetry.TabIndex = 8
        Me.labRetry.Text = "&Retry"
        Me.labRetry.UseCompatibleTextRendering = True
        '
        'typRetry
        '
        Me.ToolTip.SetToolTip(Me.typRetry, "Seconds to wait before a failed account is tried again")
        Me.typRetry.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typRetry.AutoSelect = True
        Me.typRetry.Name = "typRetry"
        Me.typRetry.TabIndex = 9
        Me.typRetry.Type = Garviza.Common.TypeBox.Types.Integer
        '
        'labPriority
        '
        Me.labPriority.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.labPriority.AutoSize = True
        Me.labPriority.Name = "labPriority"
        Me.labPriority.TabIndex = 10
        Me.labPriority.Text = "P&riority"
        Me.labPriority.UseCompatibleTextRendering = True
        '
        'comPriority
        '
        Me.ToolTip.SetToolTip(Me.comPriority, "Accounts with a higher priority are used first")
        Me.comPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comPriority.Name = "comPriority"
        Me.comPriority.TabIndex = 11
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
        Me.ToolTip.SetToolTip(Me.typRemark, "Your own remark on this account")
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
        Me.btnCancel.Location = New System.Drawing.Point(336, 234)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(234, 234)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'AccountForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(440, 294)
        Me.Controls.Add(Me.tlpAccount)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "AccountForm"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 52)
        Me.Text = "Account"
        Me.tlpAccount.ResumeLayout(False)
        Me.tlpAccount.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpAccount As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents typName As Garviza.Common.TypeBox
    Private WithEvents labUsername As System.Windows.Forms.Label
    Private WithEvents typUsername As Garviza.Common.TypeBox
    Private WithEvents labPassword As System.Windows.Forms.Label
    Private WithEvents typPassword As Garviza.Common.TypeBox
    Private WithEvents labInterval As System.Windows.Forms.Label
    Private WithEvents comInterval As System.Windows.Forms.ComboBox
    Private WithEvents labRetry As System.Windows.Forms.Label
    Private WithEvents typRetry As Garviza.Common.TypeBox
    Private WithEvents labPriority As System.Windows.Forms.Label
    Private WithEvents comPriority As System.Windows.Forms.ComboBox
    Private WithEvents labRemark As System.Windows.Forms.Label
    Private WithEvents typRemark As Garviza.Common.TypeBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
