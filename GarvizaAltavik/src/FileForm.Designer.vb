<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileForm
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
        Me.tlpFile = New System.Windows.Forms.TableLayoutPanel
        Me.labName = New System.Windows.Forms.Label
        Me.typName = New Garviza.Common.TypeBox
        Me.chkFolder = New System.Windows.Forms.CheckBox
        Me.chkReadOnly = New System.Windows.Forms.CheckBox
        Me.chkHidden = New System.Windows.Forms.CheckBox
        Me.chkArchive = New System.Windows.Forms.CheckBox
        Me.chkSystem = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpFile
        '
        Me.tlpFile.ColumnCount = 2
        Me.tlpFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFile.Controls.Add(Me.labName, 0, 0)
        Me.tlpFile.Controls.Add(Me.typName, 1, 0)
        Me.tlpFile.Controls.Add(Me.chkFolder, 0, 1)
        Me.tlpFile.Controls.Add(Me.chkReadOnly, 0, 2)
        Me.tlpFile.Controls.Add(Me.chkHidden, 0, 3)
        Me.tlpFile.Controls.Add(Me.chkArchive, 0, 4)
        Me.tlpFile.Controls.Add(Me.chkSystem, 0, 5)
        Me.tlpFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpFile.Location = New System.Drawing.Point(8, 8)
        Me.tlpFile.Name = "tlpFile"
        Me.tlpFile.RowCount = 6
        Me.tlpFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpFile.TabIndex = 0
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
        Me.ToolTip.SetToolTip(Me.typName, "Name of the file")
        Me.typName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.typName.AutoSelect = True
        Me.typName.AutoTrim = True
        Me.typName.Name = "typName"
        Me.typName.Required = True
        Me.typName.TabIndex = 1
        Me.typName.Type = Garviza.Common.TypeBox.Types.String
        '
        'chkFolder
        '
        Me.tlpFile.SetColumnSpan(Me.chkFolder, 2)
        Me.ToolTip.SetToolTip(Me.chkFolder, "Creates a folder instead of a file")
        Me.chkFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFolder.AutoSize = True
        Me.chkFolder.Name = "chkFolder"
        Me.chkFolder.TabIndex = 3
        Me.chkFolder.Text = "Create a &folder"
        Me.chkFolder.UseCompatibleTextRendering = True
        '
        'chkReadOnly
        '
        Me.tlpFile.SetColumnSpan(Me.chkReadOnly, 2)
        Me.ToolTip.SetToolTip(Me.chkReadOnly, "The file can not be changed")
        Me.chkReadOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReadOnly.AutoSize = True
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.TabIndex = 5
        Me.chkReadOnly.Text = "Read-&only"
        Me.chkReadOnly.UseCompatibleTextRendering = True
        '
        'chkHidden
        '
        Me.tlpFile.SetColumnSpan(Me.chkHidden, 2)
        Me.ToolTip.SetToolTip(Me.chkHidden, "The file is not shown normally")
        Me.chkHidden.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHidden.AutoSize = True
        Me.chkHidden.Name = "chkHidden"
        Me.chkHidden.TabIndex = 7
        Me.chkHidden.Text = "H&idden"
        Me.chkHidden.UseCompatibleTextRendering = True
        '
        'chkArchive
        '
        Me.tlpFile.SetColumnSpan(Me.chkArchive, 2)
        Me.ToolTip.SetToolTip(Me.chkArchive, "The file is to be backed up")
        Me.chkArchive.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkArchive.AutoSize = True
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.TabIndex = 9
        Me.chkArchive.Text = "&Archive"
        Me.chkArchive.UseCompatibleTextRendering = True
        '
        'chkSystem
        '
        Me.tlpFile.SetColumnSpan(Me.chkSystem, 2)
        Me.ToolTip.SetToolTip(Me.chkSystem, "The file belongs to the system")
        Me.chkSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSystem.AutoSize = True
        Me.chkSystem.Name = "chkSystem"
        Me.chkSystem.TabIndex = 11
        Me.chkSystem.Text = "&System"
        Me.chkSystem.UseCompatibleTextRendering = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(336, 204)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseCompatibleTextRendering = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(234, 204)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(96, 32)
        Me.btnOk.TabIndex = 101
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseCompatibleTextRendering = True
        '
        'FileForm
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(440, 264)
        Me.Controls.Add(Me.tlpFile)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "FileForm"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 52)
        Me.Text = "File"
        Me.tlpFile.ResumeLayout(False)
        Me.tlpFile.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpFile As System.Windows.Forms.TableLayoutPanel
    Private WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents typName As Garviza.Common.TypeBox
    Private WithEvents chkFolder As System.Windows.Forms.CheckBox
    Private WithEvents chkReadOnly As System.Windows.Forms.CheckBox
    Private WithEvents chkHidden As System.Windows.Forms.CheckBox
    Private WithEvents chkArchive As System.Windows.Forms.CheckBox
    Private WithEvents chkSystem As System.Windows.Forms.CheckBox
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
