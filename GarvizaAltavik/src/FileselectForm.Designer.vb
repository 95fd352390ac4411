<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileselectForm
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
        Me.labFilename = New System.Windows.Forms.Label
        Me.typFilename = New Garviza.Common.TypeBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.chkOption = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'labFilename
        '
        Me.labFilename.AutoSize = True
        Me.labFilename.Location = New System.Drawing.Point(12, 15)
        Me.labFilename.Name = "labFilename"
        Me.labFilename.Size = New System.Drawing.Size(64, 20)
        Me.labFilename.TabIndex = 0
        Me.labFilename.Text = "&File"
        Me.labFilename.UseCompatibleTextRendering = True
        '
        'typFilename
        '
        Me.typFilename.AutoSelect = True
        Me.typFilename.AutoTrim = True
        Me.typFilename.Location = New System.Drawing.Point(82, 12)
        Me.typFilename.Name = "typFilename"
        Me.typFilename.Required = True
        Me.typFilename.Size = New System.Drawing.Size(318, 22)
        Me.typFilename.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.typFilename, "Path of the file or folder")
        Me.typFilename.Type = Garviza.Common.TypeBox.Types.String
        '
        'btnBrowse
        '
        Me.btnBrowse.CausesValidation = False
        Me.btnBrowse.Location = New System.Drawing.Point(406, 11)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(32, 24)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "..."
        Me.ToolTip.SetToolTip(Me.btnBrowse, "Select the file or folder")
        Me.btnBrowse.UseCompatibleTextRendering = True
        '
        'chkOption
        '
        Me.chkOption.AutoSize = True
        Me.chkOption.Location = New System.Drawing.Point(82, 44)
        Me.chkOption.Name = "chkOption"
        Me.chkOption.Size = New System.Drawing.Size(18, 17)
        Me.chkOption.TabIndex = 3
        Me.chkOption.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(240, 76)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'btnCancel
        '
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(342, 76)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'FileselectForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(450, 120)
        Me.Controls.Add(Me.labFilename)
        Me.Controls.Add(Me.typFilename)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.chkOption)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "FileselectForm"
        Me.Text = "Select"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents labFilename As System.Windows.Forms.Label
    Friend WithEvents typFilename As Garviza.Common.TypeBox
    Private WithEvents btnBrowse As System.Windows.Forms.Button
    Private WithEvents chkOption As System.Windows.Forms.CheckBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
